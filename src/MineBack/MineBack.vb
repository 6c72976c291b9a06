Namespace MineBack
Public Class MineBack

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   Purpose:  To provide a utility for backing up MineCraft save game files
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Shared frmMain As frmMineBack

    Public Shared Sub Main()
        frmMain = New frmMineBack()
        ' Blocks running the message loop until frmMain closes, which ends the program.
        Application.Run(frmMain)
    End Sub

End Class
End Namespace
