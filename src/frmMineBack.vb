' Lists the Minecraft worlds found in the save folder and reads each world's level name from its
' gzip-compressed level.dat. It copies world folders into numbered backup folders under the backup
' path, and it restores, deletes and culls those backups by age. LoadSettings fills the path
' fields from My.Settings, discovered locations or dialogs, and SaveSettings writes them back.
' RefreshWorlds and RefreshBackups rebuild the two list views; a timer calls RefreshWorlds, which
' can also start automatic backups. The shared flag bProcessEvents keeps the selection handlers
' quiet while the lists are rebuilt in refresh mode.
Imports Scripting
Imports System.IO.Compression


Public Class frmMineBack
    ''' <summary>
    ''' Name of the text file written into every backup folder by BackupWorld; RefreshBackups shows
    ''' its contents as the description, and IsAutomaticBackup searches it.
    ''' </summary>
    Private Const strBackupDesc As String = "BackupDescription.txt"
    ''' <summary>
    ''' IsAutomaticBackup treats a backup as automatic when its description contains this text. Both
    ''' descriptions built in RefreshWorlds qualify, because "First Automatic Backup of World" also
    ''' contains it.
    ''' </summary>
    Private Const strAutomaticBackupText As String = "Automatic Backup of World"
    ''' <summary>
    ''' RefreshWorlds allocates New Byte(iMaxLevelDataSize), which is 16385 elements under the VB
    ''' upper-bound rule. Only that much decompressed level.dat is parsed, so the LevelName tag must
    ''' appear within it.
    ''' </summary>
    Private Const iMaxLevelDataSize As Integer = 16384 'Limits memory usage. Will use 16K for now.

    ''' <summary>
    ''' Set False by RefreshWorlds and RefreshBackups while they rebuild in refresh mode, so the
    ''' SelectedIndexChanged handlers neither re-enter RefreshBackups nor toggle buttons for each
    ''' item added or selected.
    ''' </summary>
    Private bProcessEvents As Boolean
    ''' <summary>
    ''' Form caption captured on the first timer tick and put back when automatic backup is switched
    ''' on again. An empty caption is stored as a single space so the capture is not repeated on
    ''' every tick.
    ''' </summary>
    Private strLastCaption As String
    ''' <summary>
    ''' Scripting FileSystemObject used for the folder copies in BackupWorld and RestoreWorld and
    ''' for the folder deletes in DeleteWorld, cmdDelete_Click and cmdCull.
    ''' </summary>
    Public fsObject As New FileSystemObject
    '<BEGIN> These settings loaded from config file or by data discovery.
    '<BEGIN> Must be close to cultural variants (e.g. mine is for non-capitalised version)
    Public strMineCraftExecutableName As String = "MineCraft.exe"
    '<END>
    Public strMineCraftDataPath As String = "\.MineCraft" 'Such as C:\Users\<username>\App Data\Lower\
    Public strMineCraftAppPath As String = "\MineCraft"
    Public strMineCraftSavePath As String = "\Saves"
    Public strMineCraftBackupPath As String = "\Backup"
    ''' <summary>
    ''' Full game client file spec or command line. CommandLineValid accepts it either as a whole
    ''' path or by its quoted first space-separated token.
    ''' </summary>
    Public strMineCraftApp As String = ""
    '<END>

    Enum TagType As Long 'MUST be signed
        ''' <summary>
        ''' NBT tag type ids as stored in the first byte of each tag. Tag_Invalid is returned by
        ''' ReadTag when the index has run past the data, and it ends the scan in ParseNBT.
        ''' </summary>
        Tag_Invalid = -1
        Tag_End = 0
        Tag_Byte = 1
        Tag_Short = 2
        Tag_Int = 3
        Tag_Long = 4
        Tag_Float = 5
        Tag_Double = 6
        Tag_Byte_Array = 7
        Tag_String = 8
        Tag_List = 9
        Tag_Compound = 10
        Tag_Int_Array = 11
    End Enum

    ''' <summary>
    ''' Item type for the two combo boxes: Caption is what the list shows, and Value carries either
    ''' a DateDiff interval code (cmbPeriod) or a cull filter code (cmbCullWhat).
    ''' </summary>
    Class ValueAndDescription
        Private strCaption As String
        Public Property Value() As String
            Get
                Return Me.strValue
            End Get
            Set(ByVal value As String)
                Me.strValue = value
            End Set
        End Property
        Private strValue As String

        Public Property Caption() As String
            Get
                Return Me.strCaption
            End Get
            Set(ByVal value As String)
                Me.strCaption = value
            End Set
        End Property
        ''' <summary>
        ''' ComboBox displays items through ToString, and cmdCull also uses it to put the period
        ''' caption into its messages.
        ''' </summary>
        Public Overrides Function toString() As String
            toString = Me.strCaption
        End Function
    End Class

    ''' <summary>
    ''' Plain cast with no range check. A byte above 11 becomes an undefined enum value, which
    ''' GetTagSize leaves at size 0 and unrecognised, so ReadTag returns after consuming only the
    ''' type byte.
    ''' </summary>
    Private Function ToTag(ByVal lValue As Long) As TagType

        ToTag = CType(lValue, TagType)
    End Function

    'iIndex passed is index value of first data byte (after name length)
    Private Function GetLength(ByRef iIndex As Integer, ByRef strDataStream As Byte()) As Long

        Dim lSize As Long = 0

        Dim ttTagType As TagType = ToTag(strDataStream(iIndex))
        iIndex += 1

        Select Case ttTagType    'Tagtype is actaully the length

            Case TagType.Tag_Byte
                'skip byte
                lSize = strDataStream(iIndex)
                iIndex += 1
            Case TagType.Tag_Short
                'skip short
                iIndex += 2
            Case TagType.Tag_Int
                iIndex += 4
            Case TagType.Tag_Long
                iIndex += 8
            Case TagType.Tag_Float
                iIndex += 4
            Case TagType.Tag_Double
                iIndex += 8
        End Select

        GetLength = lSize

    End Function

    ''' <summary>
    ''' Gives the payload width of fixed-size numeric tags (Byte 1, Short 2, Int and Float 4, Long
    ''' and Double 8), -1 for tags whose length prefix follows the name, and 0 for End and Compound.
    ''' Any nonzero result marks the tag recognised. Compound is marked recognised with size 0, so
    ''' ReadTag reads its name and then returns without data. End is marked unrecognised. For an
    ''' unknown value the flag keeps whatever the caller set.
    ''' </summary>
    Private Function GetTagSize(ByVal ttTag As TagType, ByRef bRecognisedTag As Boolean) As Long

        'Note this value is ALWAYS for type ONLY and thus does not include the
        'numbers of bytes to indicate that. These are sizes for Tag TYPE


        GetTagSize = 0

        Select Case ttTag
            Case TagType.Tag_End
                bRecognisedTag = False
            Case TagType.Tag_Byte
                GetTagSize = 1
            Case TagType.Tag_Short
                GetTagSize = 2
            Case TagType.Tag_Int
                GetTagSize = 4
            Case TagType.Tag_Long
                GetTagSize = 8
            Case TagType.Tag_Float : GetTagSize = 4
            Case TagType.Tag_Double : GetTagSize = 8
            Case TagType.Tag_Byte_Array 'Length indictator size in bytes followed by data
                GetTagSize = -1
            Case TagType.Tag_String 'Length indictator size in bytes followed by data
                GetTagSize = -1
            Case TagType.Tag_List 'Length indictator size in bytes followed by data
                GetTagSize = -1
            Case TagType.Tag_Compound 'Length indictator size in bytes followed by data
                bRecognisedTag = True
            Case TagType.Tag_Int_Array 'Length indictator size in bytes followed by data
                GetTagSize = -1
        End Select

        If GetTagSize <> 0 Then bRecognisedTag = True

    End Function

    'This function only usable in High Endian files.
    Private Function GetLong(ByRef iIndex As Long, ByRef strDataStream As Byte()) As Long
        Dim lTemp As Long

        ' Takes the byte at offset 3, the low-order byte of the big-endian four-byte field, as the
        ' value.
        lTemp = strDataStream(iIndex + 3)

        ' Callers pass CLng(iIndex), an expression, so this advance changes only a temporary copy;
        ' that is why ReadTag adds 4 to its own index after each call.
        iIndex += 4
        Return lTemp

    End Function

    ''' <summary>
    ''' Reads one tag starting at iIndex and leaves iIndex just past what it consumed: type byte,
    ''' two-byte name length, name, and for some types a length prefix and payload. strName is
    ''' replaced only when the name length is nonzero, so a tag without a name leaves the previous
    ''' name in place. The payload bytes go into bData and the tag type is returned.
    ''' </summary>
    Private Function ReadTag(ByRef strDataStream As Byte(), ByRef iIndex As Integer, ByRef strName As String, ByRef bData() As Byte) As TagType

        Dim bRecognisedTag As Boolean
        Dim bNameLength As Byte
        Dim lDataSize As Long = 0
        Dim ttTagType As TagType

        'Read and advance index past TYPE byte

        If iIndex >= strDataStream.Length Then Return TagType.Tag_Invalid

        ' The type byte decides everything that follows. Sizes come from GetTagSize, and
        ' unrecognised types stop here with only this byte consumed.
        ttTagType = ToTag(strDataStream(iIndex))
        bRecognisedTag = False

        iIndex += 1
        'Bring back NO of bytes to identify DATA length after this TAG
        lDataSize = GetTagSize(ttTagType, bRecognisedTag)
        If Not bRecognisedTag Then Return ttTagType

        'Read (possible)name length (and advance index past this byte)
        iIndex += 1 'Old skip this byte (That we will use in a sec)
        ' For a name field of 00 09 followed by "LevelName", the increment above skips the 00, 09
        ' is read here, and the loop below copies nine bytes. Names are therefore limited to 255
        ' characters.
        bNameLength = strDataStream(iIndex) 'Note length is first byte not second least 
        iIndex += 1 'significant as per little endian standard for numbers

        'Read and advance index past NAME (If one is specified)
        If bNameLength > 0 Then
            ' Each byte is turned into a character by its code with Chr, one at a time, so the
            ' name is only meaningful for single-byte text.
            strName = ""
            While bNameLength <> 0
                strName = strName & Chr(strDataStream(iIndex))
                iIndex += 1
                bNameLength -= 1
            End While
        End If


        'Stop if we have no data to read.
        'NOTE: We should make sure the NAME is always legit before importing
        'this value
        If lDataSize = 0 Then Return ttTagType


        'DATA is always Length of the data in bytes and not of the value itself.
        Select Case ttTagType

            'These have a value of themselves which also includes the length
            Case TagType.Tag_End, TagType.Tag_Byte, TagType.Tag_Short, TagType.Tag_Int,
            TagType.Tag_Long, TagType.Tag_Float, TagType.Tag_Double, TagType.Tag_Invalid

                'Variable length types, need to read and parse length field
                'Note, if lDataSize > 0 then the values are ONLY VERY temporary storage
                'during the READ for processing and are NOT USABLE with the data stream

            Case TagType.Tag_Int_Array
                ' The element count is a 4-byte big-endian number, read as for a list.
                lDataSize = GetLong(CLng(iIndex), strDataStream) * 4
                ' Moves the real index past the four-byte element count; the payload copy below
                ' then takes the count times 4 bytes.
                iIndex += 4

                'Handle these sub types specifically

            Case TagType.Tag_Byte_Array
                ' The four big-endian length bytes are reversed into little-endian order for
                ' BitConverter, on a little-endian machine. For 00 00 01 00 the array becomes 00
                ' 01 00 00, giving 256. ReDim bTemp(4) makes five elements; ToUInt32 reads only
                ' the first four.
                Dim bTemp As Byte()
                ReDim bTemp(4)

                bTemp(0) = strDataStream(iIndex + 3)
                bTemp(1) = strDataStream(iIndex + 2)
                bTemp(2) = strDataStream(iIndex + 1)
                bTemp(3) = strDataStream(iIndex + 0)


                lDataSize = BitConverter.ToUInt32(bTemp, 0)
                iIndex += 4


                'NOTE NOTE NOTE, Byte Strings do not start with low order value in little
                'endian format, it just consists of a single bite which is then not null 
                'terminated followed by the string, no null terminator is provided.

            Case TagType.Tag_String
                ' The string length is two big-endian bytes. The high byte is skipped and the low
                ' byte is read, so a prefix of 00 05 gives a five-byte payload and strings up to
                ' 255 bytes.
                iIndex += 1
                lDataSize = strDataStream(iIndex)
                If strName = "LevelName" Then

                End If
                iIndex += 1

            ' A list tag is element type byte, four-byte count, then the elements. The elements
            ' are stepped over, not copied, by count times the element width: three Tag_Double
            ' elements skip 3 × 8 = 24 bytes.
            Case TagType.Tag_List

                Dim ttChildTag As TagType
                Dim lChildLength As Integer
                'NOTE: I am not 100% convinced the following 2 extra bytes are correct
                'for this type, but it is not used yet so cannot test.
                '
                ttChildTag = ToTag(strDataStream(iIndex))
                iIndex += 1

                '04 00 00 00 In this next long is the number of elements of type ttChildtag in the list.
                lChildLength = GetLong(CLng(iIndex), strDataStream)
                iIndex += 4

                ' bRecognisedTag is also rewritten by this call, but it is not read again after
                ' this point.
                iIndex += CInt(GetTagSize(ttChildTag, bRecognisedTag)) * lChildLength

                'lengthy process so do not execute extraneous calls  So lets
                'see if we can be much smarter about it.
                lDataSize = 0

        End Select

        'Ensure that data array after subscripting has at least ONE element

        If lDataSize > 0 Then
            ' With the VB upper-bound rule, a five-byte string gets bData(0) to bData(5): six
            ' elements, the last left zero.
            ReDim bData(lDataSize)
            Dim iNo As Integer = 0

            ' Stops at the end of the stream as well as at the size, so a payload cut short by the
            ' 16K read limit leaves the remaining elements zero instead of throwing.
            While lDataSize > 0 And iNo < bData.Length And iIndex < strDataStream.Length
                bData(iNo) = strDataStream(iIndex)
                iNo += 1
                iIndex += 1
                lDataSize -= 1
            End While

        End If

        Return ttTagType

    End Function

    ''' <summary>
    ''' Walks tags with ReadTag from the start of the decompressed level.dat until the current name
    ''' is LevelName. It then returns that tag's payload as ASCII text, or a placeholder when the
    ''' scan runs out of data first.
    ''' </summary>
    Private Function ParseNBT(ByRef strData As Byte(),
    ByRef strName As String) As String

        '04 00 - 2 Bytes indicating Length of Name LEAST significant byte first (little endian ?)
        '4C 65 76 65 6C 4E 61 6D 65 - Name (String value as defined by length above - Characters of "LevelName")

        Dim strTagName As String = ""

        'This string name relates to the last value
        'being loaded into data. Once the Correct NAME is encountered
        'the iIndex will be at the start of its DATA value.

        Const strLevelName As String = "LevelName"

        Dim bDataValue As Byte()
        Dim ttTagType As TagType
        Dim iIndex As Integer

        iIndex = 0

        ' bDataValue is reset on each pass so a payload read for an earlier tag is never returned.
        ' The loop ends on the name, on Tag_Invalid, or when the index reaches the end of the
        ' data.
        Do

            'We do not have any data from which to reference a name.
            ReDim bDataValue(0)
            ' When the tag just read is named LevelName, its string payload is now in bDataValue
            ' and strTagName ends the loop.
            ttTagType = ReadTag(strData, iIndex, strTagName, bDataValue)
        Loop Until strTagName = strLevelName Or ttTagType = TagType.Tag_Invalid Or iIndex >= strData.Length



        If strTagName = strLevelName Then
            ' The trailing zero byte left by ReadTag's sizing is not part of the text.
            Return System.Text.Encoding.ASCII.GetString(bDataValue, 0, bDataValue.Length - 1)
        Else
            ' This placeholder is what appears in the world list's name column when the tag is not
            ' found within the bytes read.
            Return "<Name not found>"
        End If

    End Function

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Windows Forms dialogs such as FolderBrowserDialog need a single-threaded apartment, hence
    ''' STAThread on the entry point. Application.Run uses the My.Forms default instance of this
    ''' form.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main()
        Application.Run(My.Forms.frmMineBack)
    End Sub

    Private Sub frmMineBack_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview is on, so this fires whichever control has focus.
        If e.KeyCode = Keys.F5 Then
            ' Worlds are updated in place before the backup list is rebuilt for whichever world is
            ' still selected.
            RefreshWorlds(True)
            RefreshBackups(True)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when strPath already names an existing folder, or when the user picks one, in
    ''' which case strPath is replaced through ByRef. On cancel the path is left unchanged, a
    ''' warning is shown and the result is False; LoadSettings does not check the result.
    ''' </summary>
    Private Function ConfirmPath(ByRef strPath As String, ByVal strWhat As String) As Boolean

        Dim fbPath As FolderBrowserDialog

        ConfirmPath = False

        If Not IO.Directory.Exists(strPath) Then
            'Project path not set, prompt user to specify
            fbPath = New FolderBrowserDialog
            fbPath.Description = strWhat
            If fbPath.ShowDialog = Windows.Forms.DialogResult.OK Then
                strPath = fbPath.SelectedPath
                ConfirmPath = True
            Else
                MessageBox.Show("Unable to Establish " & strWhat & " path." & vbNewLine &
                                vbNewLine & "Associated functionality will be impaired.",
                                "Action Cancelled")
            End If

            fbPath = Nothing

        Else
            ConfirmPath = True
        End If

    End Function


    Private Shared frmSetup As frmSettings

    ''' <summary>
    ''' With bPathsOnly True only the path fields are written, skipping every control value; Load
    ''' relies on this because the combo boxes are still empty at that point.
    ''' </summary>
    Public Sub SaveSettings(Optional ByVal bPathsOnly As Boolean = False)

        If Not bPathsOnly Then
            'cmbCullWhat
            My.Settings.Item("Cull_What") = cmbCullWhat.SelectedIndex
            My.Settings.Item("Cull_Period") = cmbPeriod.SelectedIndex
            ' Val returns 0 for text that is not numeric, so an unreadable age threshold is stored
            ' as 0.
            My.Settings.Item("Cull_Older_Than_Value") = CInt(Val(txtOlderThan.Text.ToString))

            'Store current selected index
            If lvwWorlds.SelectedItems.Count > 0 Then
                My.Settings.Item("Last_World_Selected") = lvwWorlds.SelectedItems(0).Text.ToString
            Else
                My.Settings.Item("Last_World_Selected") = ""
            End If

            ' Automatic backup is stored as on only while a world is selected, matching the
            ' selection handler that disables the check box when nothing is selected.
            If lvwWorlds.SelectedItems.Count > 0 Then
                My.Settings.Item("Automatic_Backup") = chkAutoBackup.Checked
            Else
                My.Settings.Item("Automatic_Backup") = False
            End If

            My.Settings.Item("Backup_Sonar") = chkBackupSonar.Checked
            Dim strTemp As String = txtBackupInterval.Text.ToString
            ' A non-numeric interval leaves the previously saved Backup_Interval unchanged.
            If IsNumeric(strTemp) Then My.Settings.Backup_Interval = CInt(Val(strTemp))

        End If

        'Note we only store Path related path information, and not data paths.
        'It is important that the save and backup paths remain relative to the data
        'path so we can switch projects easily by changing just the data path.

        My.Settings.Item("Mine_Craft_Executable_Name") = strMineCraftExecutableName
        My.Settings.Item("Mine_Craft_Data_Path") = strMineCraftDataPath
        My.Settings.Item("Mine_Craft_Application_Path") = strMineCraftAppPath
        My.Settings.Item("Mine_Craft_Save_Folder") = strMineCraftSavePath
        My.Settings.Item("Mine_Craft_Backup_Folder") = strMineCraftBackupPath
        My.Settings.Item("Mine_Craft_Game_Client_FileSpec") = strMineCraftApp


        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Strips one pair of surrounding double quotes, so a quoted path such as "C:\Games\mc.exe"
    ''' becomes C:\Games\mc.exe; any other string is returned unchanged.
    ''' </summary>
    Private Function UnQuote(ByVal strSource As String) As String

        If strSource.StartsWith("""") And strSource.EndsWith("""") Then
            UnQuote = strSource.Substring(1, strSource.Length - 2)
        Else
            UnQuote = strSource
        End If

    End Function

    Public Function CommandLineValid(ByVal strMineCraftApp As String) As Boolean
        ' Valid when the whole string is an existing file, or when its first space-separated
        ' token, unquoted, is one. For "C:\Games\mc.exe" -debug, the whole string fails but the
        ' first token passes.
        CommandLineValid = IO.File.Exists(strMineCraftApp) Or IO.File.Exists(UnQuote(strMineCraftApp.Split({" "c})(0)))
    End Function

    ''' <summary>
    ''' With bDefaults the path fields are reset instead of read from settings. The client is then
    ''' located in this order: the stored command line; the executable name relative to the current
    ''' directory; MyDocuments\MineCraft; and last a file dialog. Data, save and backup folders fall
    ''' back to paths derived from the data folder when they do not exist.
    ''' </summary>
    Public Sub LoadSettings(Optional ByVal bDefaults As Boolean = False)

        Dim bMinecraftVersionFound As Boolean

        If bDefaults Then

            strMineCraftExecutableName = "MineCraft.exe"
            strMineCraftDataPath = ""
            strMineCraftAppPath = ""
            strMineCraftSavePath = "Saves"
            strMineCraftBackupPath = "Backups"
            strMineCraftApp = ""
        Else
            strMineCraftExecutableName = My.Settings.Item("Mine_Craft_Executable_Name").ToString
            strMineCraftDataPath = My.Settings.Item("Mine_Craft_Data_Path").ToString
            strMineCraftAppPath = My.Settings.Item("Mine_Craft_Application_Path").ToString
            strMineCraftSavePath = My.Settings.Item("Mine_Craft_Save_Folder").ToString
            strMineCraftBackupPath = My.Settings.Item("Mine_Craft_Backup_Folder").ToString
            strMineCraftApp = My.Settings.Item("Mine_Craft_Game_Client_FileSpec").ToString

        End If

        chkBackupSonar.Checked = My.Settings.Item("Backup_Sonar")

        bMinecraftVersionFound = False

        If CommandLineValid(strMineCraftApp) Then
            bMinecraftVersionFound = True
        Else
            If IO.File.Exists(strMineCraftExecutableName) Then
                ' IO.File.Exists resolved the bare executable name against the current directory,
                ' so that directory becomes the application path.
                strMineCraftAppPath = CurDir()
                bMinecraftVersionFound = True
            Else
                Dim strTemp As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
                'Check the default MineCraft class 1.0 location even
                'though we have no backup version
                If IO.Directory.Exists(strTemp & "\MineCraft") Then
                    If IO.File.Exists(strTemp & "\MineCraft\" & strMineCraftExecutableName) Then
                        strMineCraftAppPath = strTemp & "\MineCraft"
                        bMinecraftVersionFound = True
                    End If
                End If
            End If
            If bMinecraftVersionFound Then
                ' Only the discovered locations rebuild strMineCraftApp; a valid stored command
                ' line is kept exactly as saved.
                strMineCraftApp = strMineCraftAppPath & "\" & strMineCraftExecutableName
            End If
        End If

        ' The Then branch is empty, so the dialog below runs only when no client was found by the
        ' checks above.
        If bMinecraftVersionFound Then
        Else

            Dim ofdApp As OpenFileDialog
            ofdApp = New OpenFileDialog
            ofdApp.Filter = "MineCraft Game Client Executable|*.exe"
            ofdApp.Multiselect = False
            ofdApp.Title = "Select Location of MineCraft Game Client Executable"
            If ofdApp.ShowDialog = Windows.Forms.DialogResult.OK Then
                strMineCraftApp = ofdApp.FileName
                strMineCraftAppPath = IO.Path.GetDirectoryName(strMineCraftApp)
            Else
                MessageBox.Show("Unable to Establish MineCraft Executable path!" & vbNewLine & vbNewLine &
                "This application will be unable to Launch the Minecraft Game Client.",
                "Action has been Cancelled")

            End If
        End If

        If Not IO.Directory.Exists(strMineCraftDataPath) Then
            ' Under ApplicationData, for example ...\Roaming, this gives ...\Roaming\.minecraft.
            ' ConfirmPath then prompts for a folder only if even that does not exist.
            strMineCraftDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\.minecraft"
        End If

        ConfirmPath(strMineCraftDataPath, "Mine Craft Data Path")
        ' Runs after ConfirmPath so derived save and backup paths use the confirmed data folder.
        ' The relative defaults "Saves" and "Backups" only survive if they exist under the current
        ' directory.
        If Not IO.Directory.Exists(strMineCraftSavePath) Then
            strMineCraftSavePath = strMineCraftDataPath & "\Saves"
        End If

        If Not IO.Directory.Exists(strMineCraftBackupPath) Then
            strMineCraftBackupPath = strMineCraftDataPath & "\Backups"
        End If

    End Sub

    ''' <summary>
    ''' Order matters here. Paths are loaded and saved before the combo boxes are filled, since a
    ''' full SaveSettings would read their empty selection. The combos are filled before their saved
    ''' indexes are applied, and bProcessEvents is set before RefreshWorlds so that reselecting the
    ''' last world fills the backup list through the selection handler.
    ''' </summary>
    Private Sub frmMineBack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.DoubleBuffered = True

        LoadSettings()
        SaveSettings(True)

        ' The designer size becomes the smallest size the user can shrink the form to, which keeps
        ' the layout arithmetic in the resize handler positive.
        Me.MinimumSize = Me.Size

        txtBackupInterval.Text = txtBackupInterval.Text.ToString

        ' Runs frmMineBack_Resize once so the lists and buttons are laid out before the form is
        ' shown.
        OnResize(e)

        Dim xdItem As ValueAndDescription

        xdItem = New ValueAndDescription

        xdItem.Caption = "Second(s)"
        xdItem.Value = "s"

        ' The Value codes "s", "n", "h", "d", "m" and "yyyy" are DateDiff interval strings that
        ' cmdCull passes straight to DateDiff.
        cmbPeriod.Items.Add(xdItem)

        xdItem = New ValueAndDescription

        xdItem.Caption = "Minuet(s)"
        xdItem.Value = "n"

        cmbPeriod.Items.Add(xdItem)

        xdItem = New ValueAndDescription
        xdItem.Caption = "Hour(s)"
        xdItem.Value = "h"

        cmbPeriod.Items.Add(xdItem)

        xdItem = New ValueAndDescription
        xdItem.Caption = "Day(s)"
        xdItem.Value = "d"

        cmbPeriod.Items.Add(xdItem)

        xdItem = New ValueAndDescription
        xdItem.Caption = "Month(s)"
        xdItem.Value = "m"

        cmbPeriod.Items.Add(xdItem)

        ' A temporary default of Month(s); the saved Cull_Period index replaces it a few lines
        ' below, once Year(s) has also been added.
        cmbPeriod.SelectedIndex = cmbPeriod.Items.Count - 1
        cmbPeriod.ValueMember = "strValue"

        xdItem = New ValueAndDescription
        xdItem.Caption = "Year(s)"
        xdItem.Value = "yyyy"

        cmbPeriod.Items.Add(xdItem)

        xdItem = New ValueAndDescription
        xdItem.Caption = "Any"
        xdItem.Value = "*"

        ' Cull filter codes: "*" culls any backup, "a" only automatic ones and "m" only manual
        ' ones, as matched in cmdCull_Click.
        cmbCullWhat.Items.Add(xdItem)

        xdItem = New ValueAndDescription
        xdItem.Caption = "Automatic"
        xdItem.Value = "a"
        cmbCullWhat.Items.Add(xdItem)

        xdItem = New ValueAndDescription
        xdItem.Caption = "Manual"
        xdItem.Value = "m"
        cmbCullWhat.Items.Add(xdItem)

        ' The saved indexes must lie within the items just added, or the assignment throws during
        ' Load.
        cmbCullWhat.SelectedIndex = My.Settings.Item("Cull_What")
        cmbPeriod.SelectedIndex = My.Settings.Item("Cull_Period")
        txtOlderThan.Text = My.Settings.Item("Cull_Older_Than_Value").ToString

        txtBackupInterval.Text = My.Settings.Backup_Interval.ToString()

        Dim liWorld As ListViewItem

        bProcessEvents = True
        RefreshWorlds()

        If My.Settings.Item("Last_World_Selected").ToString <> "" Then
            ' Whole-text match of the item text, which is the world folder name, rather than a
            ' prefix match.
            liWorld = lvwWorlds.FindItemWithText(My.Settings.Item("Last_World_Selected").ToString, False, 0, False)
            If Not liWorld Is Nothing Then
                lvwWorlds.FindItemWithText(My.Settings.Item("Last_World_Selected").ToString, False, 0, False).Selected = True
            End If
        End If

        ' Applied after the world selection is restored; SaveSettings stored False whenever no
        ' world was selected.
        chkAutoBackup.Checked = My.Settings.Item("Automatic_Backup")

        ReLoadSkin()

    End Sub


    Private Sub frmMineBack_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' A full save on close, including control values that Load skipped saving.
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Scans each subfolder of backup path\world folder and keeps the newest creation time. It sets
    ''' the minutes from that time to dateWorld, the world's last write, and returns the time as
    ''' text. With a world written at 10:30 and a newest backup created at 10:00, the minutes are
    ''' 30; a backup created at 10:45 gives -15, which RefreshWorlds shows as Current.
    ''' </summary>
    Public Function GetLastBackupDateForWorld(ByVal strWorldFolder As String, ByVal dateWorld As Date, ByRef lMinsSinceLastBackup As Long, ByRef bHasBackup As Boolean) As String

        'Can run thru all directories in the backup FLD. Safer than trusting a comma sepaerated
        'DB.

        Dim dtWasDate, dtLastWasDate As Date
        Dim vtBackupFolders As IEnumerable(Of String)

        ' -1 and False are the results when the backup folder is missing or empty.
        lMinsSinceLastBackup = -1
        bHasBackup = False

        If IO.Directory.Exists(Me.strMineCraftBackupPath & "\" & strWorldFolder) Then

            'Iterates directories for backups
            vtBackupFolders = IO.Directory.EnumerateDirectories(Me.strMineCraftBackupPath & "\" & strWorldFolder, "*.*")

            'Default last backup date to zero
            dtLastWasDate = DateTime.MinValue

            ' Count enumerates the folders once and For Each enumerates them again.
            If vtBackupFolders.Count > 0 Then

                For Each backup As String In vtBackupFolders
                    bHasBackup = True

                    dtWasDate = IO.Directory.GetCreationTime(backup)

                    If dtWasDate > dtLastWasDate Then dtLastWasDate = dtWasDate
                Next

                ' DateDiff with "n" counts minute boundaries crossed, so it can differ from
                ' elapsed time by up to a minute.
                lMinsSinceLastBackup = DateDiff("n", dtLastWasDate, dateWorld)

                GetLastBackupDateForWorld = dtLastWasDate.ToString
            Else
                ' The world's backup folder exists but holds no backups.
                GetLastBackupDateForWorld = "No Backup Available"
            End If
        Else
            GetLastBackupDateForWorld = "No Backup Made"
        End If

    End Function

    ''' <summary>
    ''' With bRefreshOnly False the list is cleared and rebuilt. With True, existing items are
    ''' updated in place, new worlds appear in dark green, worlds saved since the last refresh are
    ''' highlighted, and automatic backups may be taken. The selected world is kept by folder path,
    ''' and items whose folders vanished are removed.
    ''' </summary>
    Private Sub RefreshWorlds(Optional ByVal bRefreshOnly As Boolean = False)

        Try

            Dim vtSaveFolders As IEnumerable(Of String)
            Dim bTemp As Byte()
            Dim sdWorld As Date
            Dim fs As IO.FileStream = Nothing
            Dim gzs As GZipStream
            Dim liWorld As ListViewItem
            Dim strWorldFolder, strFolderName, strWorld, strLastBackup As String
            Dim bHasBackup As Boolean

            Dim lMinsSinceLastBackup As Long
            Dim iSize As Integer

            'Make sure the save folder has been re-gathered each time
            vtSaveFolders = IO.Directory.EnumerateDirectories(Me.strMineCraftSavePath, "*.*")

            ' Initial buffer only; each world gets a fresh buffer of the same size before
            ' decompressing.
            ReDim bTemp(iMaxLevelDataSize)

            ' In refresh mode the selection handler is held off, so reselecting the world below
            ' does not rebuild the backup list.
            If bRefreshOnly Then bProcessEvents = False

            strFolderName = ""
            If lvwWorlds.SelectedItems.Count > 0 Then
                ' The Tag holds the full world folder path, set at the end of each pass below.
                strFolderName = lvwWorlds.SelectedItems(0).Tag.ToString
            End If

            ' Sorting is switched off while items are added and changed, and it is restored once
            ' at the end.
            lvwWorlds.ListViewItemSorter = Nothing

            If Not bRefreshOnly Then lvwWorlds.Items.Clear()

            strWorld = ""
            ' Every existing item starts marked DELETE; each one matched to a save folder gets its
            ' path back as its Tag, and any item still marked afterwards is removed.
            For Each liWorld In lvwWorlds.Items
                liWorld.Tag = "DELETE"
            Next

            'Do a traditional gather process for ALL folders
            For Each Folder As String In vtSaveFolders
                liWorld = Nothing
                strWorld = ""
                sdWorld = Nothing
                strWorldFolder = IO.Path.GetFileName(Folder)


                Try
                    ' The two-argument FileStream constructor asks for read and write access, so a
                    ' level.dat held open by another process can fail to open. The Catch then puts
                    ' the exception text into the name column.
                    fs = New IO.FileStream(Folder & "\level.dat", IO.FileMode.Open)

                    If Err.Number = 0 Then

                        gzs = New GZipStream(fs, CompressionMode.Decompress, False)

                        If Err.Number = 0 Then

                            ' 0x1F is the first byte of the gzip header. The stream is sought back
                            ' to 0 so the GZipStream, which has not read anything yet, starts
                            ' decompressing at the header.
                            If fs.ReadByte = &H1F Then
                                fs.Seek(0, IO.SeekOrigin.Begin)
                                bTemp = New Byte(iMaxLevelDataSize) {}
                                ' A single Read can return fewer bytes than requested; iSize is
                                ' what was actually produced.
                                iSize = gzs.Read(bTemp, 0, bTemp.Length)
                                ' ReDim Preserve bTemp(iSize) keeps iSize + 1 elements, so the
                                ' data ParseNBT scans ends with one extra zero byte.
                                ReDim Preserve bTemp(iSize)
                                strWorld = ParseNBT(bTemp, "LevelName")

                                gzs.Close()
                            Else
                                gzs = Nothing
                            End If
                        End If

                        gzs = Nothing

                        fs.Close()
                    End If

                    fs = Nothing

                    ' The last write time of level.dat serves as the world's modified time for the
                    ' backup comparisons.
                    sdWorld = IO.File.GetLastWriteTime(Folder & "\level.dat")

                    If Err.Number <> 0 Then
                    End If


                Catch ex As Exception
                    If Not fs Is Nothing Then fs.Close()
                    strWorld = "(Level Data Locked) " & ex.Message & " " & strWorld
                End Try

                strLastBackup = GetLastBackupDateForWorld(strWorldFolder, sdWorld, lMinsSinceLastBackup, bHasBackup)

                If bRefreshOnly Then
                    ' Existing items are matched by folder name, the item text.
                    liWorld = lvwWorlds.FindItemWithText(strWorldFolder, False, 0, False)
                End If

                ' A new item gets five columns: folder, level name, modified time, last backup,
                ' and minutes since that backup or Current.
                If liWorld Is Nothing Then
                    liWorld = lvwWorlds.Items.Add(IO.Path.GetFileName(Folder))
                    If bRefreshOnly Then
                        liWorld.ForeColor = Drawing.Color.DarkGreen
                    End If

                    liWorld.SubItems.Add(strWorld)
                    liWorld.SubItems.Add(sdWorld.ToString)
                    liWorld.SubItems.Add(strLastBackup)

                    If lMinsSinceLastBackup < 0 Then
                        liWorld.SubItems.Add("Current").BackColor = Drawing.Color.Green
                    Else
                        liWorld.SubItems.Add(lMinsSinceLastBackup.ToString)
                    End If
                Else
                    liWorld.SubItems.Item(3).Text = strLastBackup

                    ' The stored modified time is compared with the new one. A difference of at
                    ' least one second means the world was saved since the last refresh. If such a
                    ' world has never been backed up, its first automatic backup is taken at once.
                    If DateDiff("s", CDate(liWorld.SubItems.Item(2).Text), sdWorld) > 0 Then
                        liWorld.ForeColor = Drawing.Color.DarkGreen
                        liWorld.BackColor = Drawing.Color.PaleTurquoise
                        liWorld.SubItems.Item(2).Text = sdWorld.ToString
                        If Not bHasBackup Then
                            Me.BackupWorld(Folder, "Auto", "First Automatic Backup of World '" &
                                           liWorld.SubItems.Item(1).Text.TrimEnd() & "' at " &
                                           Now.ToString)
                        End If
                    Else
                        liWorld.BackColor = Drawing.Color.White
                        liWorld.ForeColor = Drawing.Color.Black
                    End If

                    ' A backup newer than the last save makes the world current.
                    If (lMinsSinceLastBackup < 0) And bHasBackup Then
                        liWorld.SubItems.Item(4).BackColor = Drawing.Color.Green
                        liWorld.SubItems.Item(4).Text = "Current"
                    Else
                        ' With an interval of 15 and automatic backup on, a world whose newest
                        ' backup is 15 or more minutes older than its last save is copied again.
                        ' BackupWorld's "Auto" naming places the copy in a folder like "World
                        ' (Auto)" or "World (Auto 1)".
                        If lMinsSinceLastBackup >=
                        Val(txtBackupInterval.Text) And
                        chkAutoBackup.Checked Then
                            Me.BackupWorld(Folder, "Auto",
                            "Automatic Backup of World '" &
                            liWorld.SubItems.Item(1).Text.TrimEnd() &
                            "' at " & Now.ToString)
                        End If
                        liWorld.SubItems.Item(4).Text = lMinsSinceLastBackup.ToString
                    End If
                End If

                ' Replacing the DELETE mark with the full folder path keeps the item, and it is
                ' also the source folder the Backup and Restore buttons use.
                liWorld.Tag = Folder

                If liWorld.Tag.ToString = strFolderName Then
                    liWorld.Selected = True
                End If
            Next

            For Each liWorld In lvwWorlds.Items
                If liWorld.Tag.ToString = "DELETE" Then
                    liWorld.Remove()
                End If
            Next


            vtSaveFolders = Nothing

            ' The comparer is given 2, the index of the modified-time column.
            lvwWorlds.ListViewItemSorter = New ListViewItemComparer(2)
            lvwWorlds.Sort()

            ' Handlers are reactivated only after the selection has been restored.
            If bRefreshOnly Then bProcessEvents = True
        Catch ex As Exception
            MsgBox(ex.Message, , "Error Refreshing World List")
        End Try

    End Sub

    ''' <summary>
    ''' Reads the Skin_Graphic setting. A file name containing Background_ (matched without regard
    ''' to case) selects a set of three images in the same folder: for Background_Stone.png these
    ''' are Background_Stone.png, WorldList_Stone.png and BackupList_Stone.png, for the form and the
    ''' two lists. Any other file is tiled on the form alone, and an empty setting clears all three
    ''' backgrounds.
    ''' </summary>
    Public Sub ReLoadSkin()

        If My.Settings.Skin_Graphic <> "" Then
            Try
                Dim strSourceSkinFile As String
                Dim strSkinFolder As String
                Dim img As Drawing.Image
                Dim strWorkingSkin As String


                strWorkingSkin = My.Settings.Skin_Graphic
                strSkinFolder = IO.Path.GetDirectoryName(strWorkingSkin)
                strWorkingSkin = IO.Path.GetFileName(strWorkingSkin)

                If InStr(strWorkingSkin, "Background_", CompareMethod.Text) <> 0 Then

                    strWorkingSkin = strWorkingSkin.Replace("Background_", "")

                    strSourceSkinFile = strSkinFolder & "\Background_" & strWorkingSkin
                    If IO.File.Exists(strSourceSkinFile) Then
                        Me.BackgroundImageLayout = ImageLayout.Tile
                        Me.BackgroundImage = Drawing.Image.FromFile(strSourceSkinFile)
                    Else
                        Me.BackgroundImage = Nothing
                    End If

                    strSourceSkinFile = strSkinFolder & "\WorldList_" & strWorkingSkin
                    If IO.File.Exists(strSourceSkinFile) Then
                        Me.lvwWorlds.BackgroundImageLayout = ImageLayout.Tile
                        Me.lvwWorlds.BackgroundImage = Drawing.Image.FromFile(strSourceSkinFile)
                    Else
                        Me.lvwWorlds.BackgroundImage = Nothing
                    End If

                    strSourceSkinFile = strSkinFolder & "\BackupList_" & strWorkingSkin
                    If IO.File.Exists(strSourceSkinFile) Then
                        Me.lvwWorldBackups.BackgroundImageLayout = ImageLayout.Tile
                        Me.lvwWorldBackups.BackgroundImage = Drawing.Image.FromFile(strSourceSkinFile)
                    Else
                        Me.lvwWorldBackups.BackgroundImage = Nothing
                    End If

                Else
                    strSourceSkinFile = strSkinFolder & "\" & strWorkingSkin
                    If System.IO.File.Exists(strSourceSkinFile) Then
                        img = Drawing.Image.FromFile(strSourceSkinFile)
                        Me.BackgroundImageLayout = ImageLayout.Tile
                        Me.BackgroundImage = img

                    Else
                        Me.BackgroundImage = Nothing
                    End If

                End If

            Catch ex As Exception
                MsgBox("Error Loading Skin : " & ex.Message, , "Skining Error")
            End Try
        Else
            ' The form image is detached before it is disposed so the form never paints a disposed
            ' image.
            If Not Me.BackgroundImage Is Nothing Then
                Dim img As Drawing.Image = Me.BackgroundImage
                Me.BackgroundImage = Nothing
                img.Dispose()
                img = Nothing
            End If
            lvwWorlds.BackgroundImage = Nothing
            lvwWorldBackups.BackgroundImage = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the backup list for the selected world from backup path\world folder name. Each
    ''' subfolder shows its creation time, its level.dat write time and its description file. The
    ''' previous selection is restored by full path, or else the first item is selected. The Backup,
    ''' Cull, Restore and Delete buttons are then enabled or disabled to match the state.
    ''' </summary>
    Private Sub RefreshBackups(Optional ByVal bRefreshOnly As Boolean = False)

        If bRefreshOnly Then bProcessEvents = False

        Dim strTag As String
        strTag = ""
        If lvwWorldBackups.SelectedItems.Count > 0 Then
            strTag = lvwWorldBackups.SelectedItems(0).Tag.ToString
        End If

        lvwWorldBackups.ListViewItemSorter = Nothing
        lvwWorldBackups.Items.Clear()

        If lvwWorlds.SelectedItems.Count > 0 Then

            cmdBackup.Enabled = True

            cmdCull.Enabled = True


            Dim strBackupFolder As String
            ' The backup folder is named after the world item text, the folder name, not its full
            ' path.
            strBackupFolder = strMineCraftBackupPath & "\" & lvwWorlds.SelectedItems(0).SubItems.Item(0).Text

            If IO.Directory.Exists(strBackupFolder) Then

                lvwWorldBackups.Enabled = True

                Dim vtBackupFolders As IEnumerable(Of String)
                Dim liBackup As ListViewItem
                Dim strDescription As String
                Dim strBackup As String

                vtBackupFolders = IO.Directory.EnumerateDirectories(strBackupFolder, "*.*")

                lvwWorldBackups.ListViewItemSorter = Nothing

                ' With bRefreshOnly False events stay live, so the selection made below also runs
                ' the backup selection handler and enables Restore and Delete.
                For Each strBackup In vtBackupFolders
                    liBackup = lvwWorldBackups.Items.Add(IO.Path.GetFileName(strBackup))


                    liBackup.Tag = strBackup

                    liBackup.SubItems.Add(IO.Directory.GetCreationTime(strBackup).ToString)
                    liBackup.SubItems.Add(IO.File.GetLastWriteTime(strBackup & "\level.dat").ToString)

                    If IO.File.Exists(strBackup & "\" & strBackupDesc) Then
                        strDescription = IO.File.ReadAllText(strBackup & "\" & strBackupDesc)
                    Else
                        strDescription = "No Description Provided"
                    End If

                    liBackup.SubItems.Add(strDescription)

                    If liBackup.Tag.ToString = strTag Then
                        liBackup.Selected = True
                    End If

                Next

                vtBackupFolders = Nothing

                ' The comparer is given 1, the creation-time column.
                lvwWorldBackups.ListViewItemSorter = New ListViewItemComparer(1)
                lvwWorldBackups.Sort()

                ' The And operator evaluates both counts.
                If lvwWorldBackups.Items.Count > 0 And lvwWorldBackups.SelectedItems.Count = 0 Then
                    lvwWorldBackups.Items(0).Selected = True
                End If

            Else
                lvwWorldBackups.Enabled = False
                cmdCull.Enabled = False
            End If

        Else
            lvwWorldBackups.Enabled = False
            cmdBackup.Enabled = False
            cmdCull.Enabled = False
        End If

        ' Restore and Delete need a backup list to act on, so they are turned off whenever the
        ' list is.
        If lvwWorldBackups.Enabled = False Then
            cmdRestore.Enabled = False
            cmdDelete.Enabled = False
        End If

        If bRefreshOnly Then bProcessEvents = True

    End Sub

    Private Sub lvwWorlds_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs)

    End Sub

    Private Sub lvwWorlds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwWorlds.SelectedIndexChanged
        ' Events are held off while lists rebuild in refresh mode.
        If bProcessEvents Then RefreshBackups()

        ' Automatic backup controls are usable only with a world selected, matching what
        ' SaveSettings stores.
        If lvwWorlds.SelectedItems.Count > 0 Then
            chkAutoBackup.Enabled = True
            txtBackupInterval.Enabled = True
        Else
            chkAutoBackup.Enabled = False
            txtBackupInterval.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Stretches both lists across the form and fits the backup list's height above the button row.
    ''' It places every button except cmdBackup and cmdOptions on that row and right-aligns
    ''' cmdBackup, cmdOptions and the delete panel to the list's edge. With lvwWorlds.Left at 12,
    ''' for example, the list width is the form width minus 41.
    ''' </summary>
    Private Sub frmMineBack_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        lvwWorlds.Width = Me.Width - (lvwWorlds.Left * 4 - 7)

        lvwWorldBackups.Width = lvwWorlds.Width
        lvwWorldBackups.Height = Me.Height - (lvwWorldBackups.Top + lvwWorlds.Top + cmdRestore.Height + 16)

        cmdRestore.Top = lvwWorldBackups.Height + lvwWorldBackups.Top + 8

        Dim cltItem As Control

        For Each cltItem In Me.Controls
            If TypeOf cltItem Is Button AndAlso
            (Not cltItem.Name = "cmdBackup") And
            (Not cltItem.Name = "cmdOptions") Then
                cltItem.Top = cmdRestore.Top
            End If

        Next

        pannelDelete.Left = (lvwWorldBackups.Width + lvwWorldBackups.Left) - pannelDelete.Width
        pannelDelete.Top = cmdRestore.Top

        cmdBackup.Left = (lvwWorldBackups.Width + lvwWorldBackups.Left) - cmdBackup.Width

        cmdOptions.Left = cmdBackup.Left

        ' The description box fills the space up to cmdBackup, less a 10-pixel gap.
        txtDescribe.Width = cmdBackup.Left - (txtDescribe.Left) - 10

    End Sub

    Private Sub lvwWorldBackups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwWorldBackups.SelectedIndexChanged

        If bProcessEvents Then
            If CType(sender, ListView).SelectedItems.Count = 0 Then
                cmdRestore.Enabled = False
                cmdDelete.Enabled = False

            Else
                cmdRestore.Enabled = True
                cmdDelete.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies strSourcePath into backup path\name\name (strNo), where name is the world folder
    ''' name, writes the description file, beeps if enabled and refreshes the backup list. A taken
    ''' folder name is replaced by the next free one. Numeric "3" tries "W (3)", then clears strNo
    ''' and tries "W (4)", "W (5)" and so on. "Auto" tries "W (Auto)", then "W (Auto 1)", "W (Auto
    ''' 2)". Returns False after showing the error.
    ''' </summary>
    Private Function BackupWorld(ByVal strSourcePath As String, ByVal strNo As String, strDescription As String) As Boolean
        Dim strName As String
        Dim lNo As Long
        Dim strBackupPath As String
        BackupWorld = False

        strName = IO.Path.GetFileName(strSourcePath)

        lNo = 0
        If IsNumeric(strNo) Then lNo = CLng(strNo)

        strBackupPath = strMineCraftBackupPath & "\" & strName & "\" & strName & " (" & Trim(strNo) & ")"

        Do While IO.Directory.Exists(strBackupPath)
            If IsNumeric(strNo) Then
                strNo = ""
            ElseIf strNo <> "" Then
                strNo = Trim(strNo) & " "
            End If
            lNo = lNo + 1

            strBackupPath = strMineCraftBackupPath & "\" & strName & "\" & strName & " (" & strNo & lNo & ")"
        Loop


        Try

            ' The destination is created here first; CopyFolder is then given overwrite True.
            If Not IO.Directory.Exists(strBackupPath) Then IO.Directory.CreateDirectory(strBackupPath)

            fsObject.CopyFolder(strSourcePath, strBackupPath, True)

            IO.File.WriteAllText(strBackupPath & "\" & strBackupDesc, strDescription)

            If chkBackupSonar.Checked Then Beep()

            BackupWorld = True

            ' Refresh mode holds off the selection handlers while the new backup is added to the
            ' list.
            RefreshBackups(True)

        Catch ex As Exception

            BackupWorld = False

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Backing up World!!")

        End Try
    End Function

    ''' <summary>
    ''' A backup counts as automatic only when its description file exists and contains
    ''' strAutomaticBackupText; a missing description counts as manual.
    ''' </summary>
    Private Function IsAutomaticBackup(ByVal strFolder As String) As Boolean

        Dim strDesc As String

        IsAutomaticBackup = False

        If IO.File.Exists(strFolder & "\" & strBackupDesc) Then
            strDesc = IO.File.ReadAllText(strFolder & "\" & strBackupDesc)
            If strDesc.Contains(strAutomaticBackupText) Then IsAutomaticBackup = True
        End If


    End Function

    ''' <summary>
    ''' Deletes the folder and everything in it. It is used both for the world folder before a
    ''' restore and for culled backups.
    ''' </summary>
    Private Sub DeleteWorld(ByVal strFolder As String)

        fsObject.DeleteFolder(strFolder)

    End Sub

    Private Function RestoreWorld(ByVal strWorld As String, ByVal strBackup As String) As Boolean

        On Error GoTo RestoreFailed

        ' Existing files are overwritten. Any error is reported and returns False.
        fsObject.CopyFolder(strBackup, strWorld, True)

        RestoreWorld = True

        Exit Function
RestoreFailed:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Failed Restore Process")

        RestoreWorld = False

    End Function

    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        If lvwWorlds.SelectedItems.Count > 0 Then
            ' The proposed number is one more than the backups listed: with four listed the backup
            ' goes to "W (5)", or the next free number. The Tag supplies the world's full folder
            ' path.
            If Me.BackupWorld(lvwWorlds.SelectedItems(0).Tag.ToString, (lvwWorldBackups.Items.Count + 1).ToString, txtDescribe.Text) Then
                ' Refreshes the world row so its last-backup columns show the new backup.
                RefreshWorlds(True)
            Else
                MsgBox("Backup Failed", , "Backup Failed")
            End If
        End If

        RefreshBackups()


    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        Dim liBackup As ListViewItem

        If lvwWorldBackups.SelectedItems.Count > 0 Then


            ' Only Yes proceeds; No and Cancel both leave the backups in place.
            If MsgBox("Are you SURE you wish to delete the " & lvwWorldBackups.SelectedItems.Count.ToString & " selected backup(s)?", MsgBoxStyle.YesNoCancel, "Delete Selected Backup") = vbYes Then

                For Each liBackup In lvwWorldBackups.SelectedItems

                    If IO.Directory.Exists(liBackup.Tag.ToString) Then
                        fsObject.DeleteFolder(liBackup.Tag.ToString)
                    End If
                Next

                ' Worlds are refreshed after the backup list so their last-backup and minutes
                ' columns reflect the deletions.
                RefreshBackups(True)
                RefreshWorlds(True)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Takes a safety backup of the current world first and continues only if it succeeds. The
    ''' world folder is then deleted and the chosen backup copied in its place. The warning's answer
    ''' only decides whether it is shown again; the restore goes ahead either way.
    ''' </summary>
    Private Sub cmdRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestore.Click

        If lvwWorlds.SelectedItems.Count > 0 And lvwWorldBackups.SelectedItems.Count > 0 Then

            Dim strWorld As String
            Dim strBackup As String
            Dim strLastBackupDate As String
            Dim strWorldName As String

            strWorld = lvwWorlds.SelectedItems(0).Tag.ToString

            ' Captured before BackupWorld, whose RefreshBackups rebuilds the list and its
            ' selection.
            strBackup = lvwWorldBackups.SelectedItems(0).Tag.ToString


            ' Column 2 is the level.dat write time of the chosen backup, used in the safety
            ' backup's description.
            strLastBackupDate = lvwWorldBackups.SelectedItems(0).SubItems(2).Text

            strWorldName = lvwWorlds.SelectedItems(0).SubItems(1).Text


            If Me.BackupWorld(lvwWorlds.SelectedItems(0).Tag.ToString, CStr(lvwWorldBackups.Items.Count + 1), "Backup of World on " & Date.Today.ToString & " before Restoring World " & strLastBackupDate & "") Then
                If My.Settings.Show_Restore_Warning Then
                    If MsgBox("Important Notice" & vbNewLine & vbNewLine & "In order to guarentee a complete world restore, its is advised you ensure MineCraft is not running before continuing this restoring process." & vbNewLine & vbNewLine & "Advanced users may wish to risk leaving MineCraft running (as long as it is not currently playing the world to be restored). However, by doing so it is possible that you may need to restore the world a second time because MineCraft MAY have elected to cache some parts of the world which was being restored in memory (for performance reasons, if it was recently in play recently)", MsgBoxStyle.YesNo, "Important Notice. Do you wish to always be notified about this?") = vbNo Then
                        My.Settings.Show_Restore_Warning = False
                    End If

                End If
                DeleteWorld(strWorld)

                If RestoreWorld(strWorld, strBackup) Then
                    MsgBox("Restore Successfull.", , "Restore Successfull")
                End If

            Else
                MsgBox("Restore Failed." & vbNewLine &
                       vbNewLine &
                       "Unable to backup world before restoring, will not continue restore." & vbNewLine &
                       vbNewLine & "Please exit MineCraft and try again.", , "Restore Failed")
            End If

            RefreshBackups(True)
            RefreshWorlds(True)

        Else
            MsgBox("Not Ready. Select World and Backup.")
        End If
    End Sub

    ''' <summary>
    ''' Launches the configured client when CommandLineValid accepts it. Otherwise it looks for the
    ''' executable name in this application's own folder: for C:\Tools\MineBack.exe, the Mid call
    ''' keeps "C:\Tools\" and appends the name.
    ''' </summary>
    Private Sub cmdLaunch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLaunch.Click

        Dim bMineCraftFound As Boolean

        bMineCraftFound = False
        Dim strApp As String = strMineCraftApp

        If CommandLineValid(strApp) Then
            bMineCraftFound = True
        Else
            strApp = Mid(Application.ExecutablePath, 1, Len(Application.ExecutablePath) -
            Len(IO.Path.GetFileName(Application.ExecutablePath))) & strMineCraftExecutableName
            If IO.File.Exists(strApp) Then bMineCraftFound = True
        End If


        If bMineCraftFound Then
            Try
                ' With Wait set to False, Shell returns at once, so the form and the auto-backup
                ' timer go on while the game runs.
                Shell(strApp, AppWinStyle.NormalFocus, False)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Failed to Launch")
            End Try
        Else
            MsgBox("Cannot find " & strApp & "!", , "Cannot Locate Executable")

        End If

    End Sub

    Private Sub tmrCheckRunning_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCheckRunning.Tick

        ' A Static local initialised on the first tick, so the first periodic check waits a full
        ' interval from then.
        Static dtLastAutoCheck As Date = Now

        If strLastCaption = "" Then
            strLastCaption = Me.Text
            If strLastCaption = "" Then strLastCaption = " "
        End If


        ' With automatic backup off, the form background pulses as a reminder. While bRed is set,
        ' red rises by 1 and green and blue fall by 5 each tick until red would pass 255. The
        ' direction then reverses until red drops back to the default back colour's red.
        If Not Me.chkAutoBackup.Checked Then

            Static bRed As Boolean = True


            Dim iR, iG, iB As Integer
            iR = Me.BackColor.R
            iG = Me.BackColor.G
            iB = Me.BackColor.B
            If bRed Then
                iR = iR + 1
                If iR > 255 Then
                    iR = 255
                    bRed = False
                Else
                    iG = iG - 5
                    iB = iB - 5
                End If
            Else
                iR = iR - 1
                If iR < DefaultBackColor.R Then
                    iR = DefaultBackColor.R
                    bRed = True
                Else
                    iG = iG + 5
                    iB = iB + 5
                End If
            End If

            Me.BackColor = Drawing.Color.FromArgb(Me.BackColor.A, iR, iG, iB)

            If bRed Then
                chkAutoBackup.ForeColor = Drawing.Color.Red
            Else
                chkAutoBackup.ForeColor = Drawing.Color.Yellow
            End If
            Me.Text = "*Backup DISABLED!!! Manual backup mode set. " & strLastCaption

        Else

            ' The original caption is put back only if the warning prefix is still present.
            If Me.Text.StartsWith("*Backup DISABLED!!! Manual backup mode set. ") Then Me.Text = strLastCaption

            chkAutoBackup.ForeColor = Drawing.Color.Green
            Me.BackColor = DefaultBackColor


        End If

        ' The check runs 30 seconds before a full interval: with an interval of 15 minutes,
        ' RefreshWorlds runs once 870 seconds have passed since the last check. It runs whether
        ' automatic backup is on or off, though RefreshWorlds takes the interval backups only when
        ' it is on.
        If DateDiff("s", dtLastAutoCheck, Now) >= (Val(txtBackupInterval.Text) * 60) - 30 Then
            dtLastAutoCheck = Now
            If chkAutoBackup.Checked Then Me.Text = strLastCaption & " - Last Cheked for backup at " & Now.ToString
            RefreshWorlds(True)
            If chkAutoBackup.Checked Then
            End If
        End If

    End Sub

    Private Sub cmdOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOptions.Click

        ' The acknowledgement is asked once and saved immediately, so the notice is not shown
        ' again after OK.
        If Not My.Settings.Custom_Settings_Acknowledged Then

            If MsgBox("These settings are intended for advanced users, changing of these settings is not recommended and should not be required." & vbNewLine & vbNewLine & "Setting these options incorrectly may cause this application to malfunction!" & vbNewLine & vbNewLine & "Click the OK to continue or press cancel.", MsgBoxStyle.OkCancel, "Notice") = vbOK Then
                My.Settings.Custom_Settings_Acknowledged = True
                My.Settings.Save()
            End If
        End If

        If My.Settings.Custom_Settings_Acknowledged Then


            ' A new settings form is created on each click and shown modeless, owned by this form.
            frmSetup = New frmSettings
            frmSetup.Show(Me)


        End If

    End Sub

    Private Sub lnkHome_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHome.LinkClicked
        Try
            ' Process.Start with a web address opens it in the default browser; if that fails, the
            ' Catch shows the product notice instead.
            System.Diagnostics.Process.Start("http://mineback.example/")
        Catch ex As Exception
            MsgBox("MineBack (Free) by J. Doe (Example Software." & vbNewLine & vbNewLine & "Copyright 2011, All rights Reserved", , "MineBack (Free) - Copyright 2011")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes old backups of the selected world. Age is DateDiff in the chosen period, defaulting
    ''' to months, from each backup's creation time to now. Age at or above the threshold qualifies,
    ''' filtered by the cull-what code. The newest backup by creation time is never culled, and the
    ''' user confirms once before the first deletion.
    ''' </summary>
    Private Sub cmdCull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCull.Click
        Dim strBackupFolder As String

        Dim vaDescriptor As ValueAndDescription
        Dim strPeriod As String

        Dim lOLderThan As Long
        strPeriod = "m"
        ' Val returns 0 for text that is not numeric, so every backup except the newest then meets
        ' the age test.
        lOLderThan = CInt(Val(txtOlderThan.Text.ToString))

        If Not cmbPeriod.SelectedItem Is Nothing Then
            vaDescriptor = DirectCast(cmbPeriod.SelectedItem, ValueAndDescription)
            strPeriod = vaDescriptor.Value
        End If

        'Can delete any older than today minus 1 day or greator

        If lvwWorlds.SelectedItems.Count = 0 Then
            MsgBox("Please Select a world to Cull", MsgBoxStyle.OkOnly, "All Worlds culling not supported")
        Else
            strBackupFolder = strMineCraftBackupPath & "\" & lvwWorlds.SelectedItems.Item(0).SubItems.Item(0).Text
            If Not IO.Directory.Exists(strBackupFolder) Then
                MsgBox("This world has never been backed up", MsgBoxStyle.OkOnly, "No Backups")
            Else
                Dim vtBackupFolders As IEnumerable(Of String)

                vtBackupFolders = IO.Directory.EnumerateDirectories(strBackupFolder, "*.*")
                ' With only one backup there is nothing to cull, because it is the newest.
                If vtBackupFolders.Count > 1 Then

                    Dim dtLast As Date
                    Dim strLast As String


                    dtLast = DateTime.MinValue
                    strLast = vtBackupFolders(0)
                    Dim dtDateTemp As Date

                    ' Finds the newest backup by creation time; that folder is excluded below.
                    For Each folder As String In vtBackupFolders
                        dtDateTemp = IO.Directory.GetCreationTime(folder)
                        If dtDateTemp > dtLast Then
                            dtLast = dtDateTemp
                            strLast = folder
                        End If
                    Next

                    Dim iCulled As Long
                    iCulled = 0
                    Dim bCull As Boolean = False
                    Dim bAskedToDeleteAlready As Boolean = False
                    Dim bIsAutomatic As Boolean = False
                    For Each folder As String In vtBackupFolders
                        bIsAutomatic = IsAutomaticBackup(folder)


                        ' With period "d" and a threshold of 7, a backup created 10 days ago gives
                        ' DateDiff 10 ≥ 7 and qualifies. DateDiff counts period boundaries
                        ' crossed, not whole periods elapsed. AndAlso skips the date test for the
                        ' newest folder.
                        If folder <> strLast AndAlso DateDiff(strPeriod, IO.Directory.GetCreationTime(folder), Now) >= lOLderThan Then
                            ' No selected filter, or the "*" code, culls regardless of type.
                            If IsNothing(cmbCullWhat.SelectedItem) Then

                                bCull = True

                            ElseIf CType(cmbCullWhat.SelectedItem, ValueAndDescription).Value = "a" Then

                                bCull = bIsAutomatic

                            ElseIf CType(cmbCullWhat.SelectedItem, ValueAndDescription).Value = "m" Then

                                bCull = Not bIsAutomatic

                            Else

                                bCull = True

                            End If

                            If bCull Then
                                bCull = True
                                If Not bAskedToDeleteAlready Then
                                    ' Declining exits the loop before any deletion, leaving bCull
                                    ' True, so neither summary message appears afterwards.
                                    If MsgBox("Are you sure you want to permenently delete " & cmbCullWhat.Text & " backups which are older than " & lOLderThan.ToString & " " & cmbPeriod.SelectedItem.ToString & "?", MsgBoxStyle.YesNo, "Delete Archive Backups") <> MsgBoxResult.Yes Then
                                        Exit For
                                    Else
                                        bAskedToDeleteAlready = True
                                    End If
                                End If
                                DeleteWorld(folder)
                                iCulled = iCulled + 1
                            End If
                        End If

                    Next

                    ' The no-cull message appears only when nothing was deleted and bCull is still
                    ' False after the loop.
                    If iCulled > 0 Then
                        RefreshBackups()
                        MsgBox("Culled " & CStr(iCulled) & cmbCullWhat.SelectedText & " backups which where over " & lOLderThan.ToString & " " & cmbPeriod.SelectedItem.ToString & " old", , "Culled Old Backups")
                    ElseIf bCull = False Then
                        MsgBox("All " & cmbCullWhat.Text & " Backups are within the last " & lOLderThan.ToString & " " & cmbPeriod.SelectedItem.ToString, , "No Backups Culled")
                    End If
                Else
                    'Show appropriate message when only 1 backup
                    If vtBackupFolders.Count = 0 Then
                        MsgBox("There are no backups for this world to Cull", MsgBoxStyle.OkOnly, "No Backups")
                    Else
                        MsgBox("There is only the current backup for this world, the current backup will never be culled no matter how old", MsgBoxStyle.OkOnly, "No Suitalbe Backups")
                    End If
                End If

            End If
        End If
    End Sub
End Class
