' Lets a user inspect a binary licence file and, with special rights, build an edited copy of it.
' On load the known-program list is read from XML first, so grid rows can be matched to program
' names. The licence is then opened through the FLDisk API, its customer data shown, and its
' program records exported as text to CurrentLicence.txt in the base path. That text is parsed
' into the grid, one row per five-line record. The four header lines are kept in _header so that
' saving can write them back, and saving turns the ticked rows into a new .FLZ file plus a .BIN
' copy in the licence backup folder.
Option Explicit On
Imports System.IO
Imports C1.Win.C1FlexGrid

Partial Class frmLicenceInstall

#Region "Properties"

    Private _licenceFile As String
    Private _customNumber As Integer
    Private _customName As String
    Private _customSSV As Integer
    Private _customLicences As Integer
    Private _customUpdateExpiry As String
    Private _header(3) As String
    Private _programList As New List(Of GlobalDefinition.programListType)

    ''' <summary>
    ''' Equals the number of ci members (0 to 10), so every enum value is a valid grid column and a
    ''' valid index into ReadProgramList's param array.
    ''' </summary>
    Const _colmaxCount As Integer = 11

    Enum ci
        name                '0
        longname            '1
        code                '2
        check               '3
        version             '4
        currentVersion      '5
        expiry              '6
        purchaseVersion     '7
        purchaseYear        '8
        control
        base
    End Enum
#End Region

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads the characters at indices 24 down to 19 of controller as a six-digit binary number,
    ''' index 24 being the lowest bit, and adds 2000. Example: if indices 19 to 24 hold "001010",
    ''' the bits at indices 23 and 21 give 2 + 8 = 10, so the result is 2010. The string needs at
    ''' least 25 characters, and Val of any digit other than 0 or 1 adds that digit times its
    ''' weight.
    ''' </summary>
    Public Function GetLicenceSaleYear(ByVal controller As String) As Integer
        Dim count As Integer = 24
        Dim naechstesBit As Char
        Dim wert As Integer

        wert = 0

        For bit = 0 To 5
            naechstesBit = controller.Chars(count - bit)
            wert = wert + Val(naechstesBit) * (2 ^ bit)

        Next bit

        Return wert + 2000

    End Function

    ''' <summary>
    ''' Same scheme as GetLicenceSaleYear over indices 6 down to 3, giving 0 to 15 for binary
    ''' digits. Example: "1010" at indices 3 to 6 gives 2 + 8 = 10.
    ''' </summary>
    Public Function GetLicenceSaleVersion(ByVal controller As String) As Integer
        Dim count As Integer = 6
        Dim naechstesBit As Char
        Dim wert As Integer

        wert = 0

        For bit = 0 To 3
            naechstesBit = controller.Chars(count - bit)
            wert = wert + Val(naechstesBit) * (2 ^ bit)

        Next bit

        Return wert

    End Function

#Region "General Properties"
    Property LicenceFile() As String
        Get
            Return _licenceFile
        End Get
        Set(ByVal Value As String)
            _licenceFile = Value
        End Set
    End Property
#End Region

#Region "general routines"


    Private Sub frmLicenceInstall_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmLicenceInstall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before ReadLicence, because AddProgramToList looks each code up in _programList
        ' while the rows are being added.
        GlobalFunctions.ReadKeysXML(_programList, Nothing)
        ReadLicence(_licenceFile)

        ' Also decides, through SetFXTableLayout, whether the version and active columns can be
        ' edited.
        cmdSave.Visible = ServiceFunctions.CheckForZenneliaSpecialRights()

        chkAllLicence.Checked = False
        ' With the box unchecked, this hides every row whose code is not in the program list.
        HideLicences(False)

    End Sub

    Private Sub ReadLicence(ByVal licfile As String)
        Dim asciiFile As String = System.IO.Path.Combine(GlobalFunctions.GetBasePath(True), "CurrentLicence.txt")
        Dim dateFile As String = "##P04Q##"


        ' A return of 0 means the file opened; on any other value the customer fields and
        ' CurrentLicence.txt are left as they were.
        If Zennelia.API.FLDisk.Open(licfile) = 0 Then
            _customName = Zennelia.API.FLDisk.ClientName()
            _customNumber = CInt(Zennelia.API.FLDisk.ClientNumber())
            _customSSV = Zennelia.API.FLDisk.IsSSV()
            _customLicences = Zennelia.API.FLDisk.CountLicenses()
            _customUpdateExpiry = Zennelia.API.FLDisk.BuildDate()

            txCustomNumber.Text = _customNumber.ToString
            If _customSSV = 1 Then
                txCustomSSV.Text = "JA"
            Else
                txCustomSSV.Text = "NEIN"

            End If
            txUpdateExpires.Text = _customUpdateExpiry
            txCustomLicenceCount.Text = _customLicences.ToString
            Me.Text = Me.Text.Replace("%s", _customName)

            ' WriteBinFile is given dateFile as a relative path, so it lands in the base path,
            ' where File.Copy then finds it.
            System.Environment.CurrentDirectory = GlobalFunctions.GetBasePath(True)

            If Zennelia.API.FLDisk.WriteBinFile(dateFile, licfile) = 0 Then
                ' Overwrites any CurrentLicence.txt from an earlier run, which ReadProgramList
                ' then parses.
                File.Copy(dateFile, asciiFile, True)

            End If

            Zennelia.API.FLDisk.Close()
        End If


        SetFXTableLayout(fxLicence)

        ReadProgramList(asciiFile, licfile)

    End Sub

    Private Sub ReadProgramList(ByVal filename As String, ByVal licfile As String)
        Dim rstream As New StreamReader(filename)
        Dim param(_colmaxCount - 1) As String
        ' Counts complete five-line records and is shown in lbInfo by replacing %s in the resource
        ' text.
        Dim counter As Long = 0
        Dim n As Integer
        'First 4 Lines header:
        'order:
        '*refnum
        'expiry date
        'number of programs installed
        'licence encyrpt

        'Dirty Fix:
        If Zennelia.API.FLDisk.Open(licfile) > 0 Then
            MsgBox(My.Resources.ErrorOpenLicenceFile)
            Exit Sub
        End If


        For n = 0 To 3
            _header(n) = rstream.ReadLine
        Next n

        'File Format:
        '------------------------------    
        'printcode example
        '-----------------------------
        '2.20051.10
        '2005 = year shipped
        '10 = version
        '
        '2.20072.622   Fri-Data
        '2.20067.710   Locator
        '------------------------------
        'controller
        '30 Zeichen
        '6 bit für version
        '24 bit für Jahr
        '-----------------------------
        'base
        '1 for zennelia base licence installed
        '1 for zennelia pilot licence
        Do Until rstream.EndOfStream = True
            ' Records come in this fixed order of five lines, the same order WriteNewLicence
            ' writes; param is reused for each record because AddProgramToList copies the values
            ' into grid cells.
            param(ci.code) = rstream.ReadLine
            param(ci.base) = rstream.ReadLine
            param(ci.control) = rstream.ReadLine
            param(ci.version) = rstream.ReadLine
            param(ci.expiry) = rstream.ReadLine

            If CInt(param(ci.code)) = 21060 Then
                n = 0
            End If
            Dim year, version As Integer

            year = GetLicenceSaleYear(param(ci.control))
            version = GetLicenceSaleVersion(param(ci.control))

            ' Builds "VV/YY": version 10 from year 2005 gives "10/05", and version 3 from year
            ' 2012 gives "03/12".
            param(ci.purchaseVersion) = Format$(version, "00") & "/" & Format$(year - 2000, "00")
            param(ci.purchaseYear) = year

            AddProgramToList(param)
            counter = counter + 1

        Loop
        rstream.Close()

        Zennelia.API.FLDisk.Close()

        lbInfo.Text = My.Resources.Licence_Count_in_File.Replace("%s", counter.ToString)
    End Sub

    Private Sub SetFXTableLayout(ByVal fx As C1FlexGrid)
        With fx
            ' Column indices follow the ci enum, so column 8 (purchaseYear) has width 0 and is
            ' hidden, as are control and base.
            .Cols.Count = _colmaxCount
            .ExtendLastCol = True
            .Cols(0).Width = 40
            .Cols(1).Width = 160
            .Cols(2).Width = 50
            .Cols(3).Width = 40 'check
            .Cols(4).Width = 55 'last version
            .Cols(6).Width = 70 'expiry
            .Cols(7).Width = 70
            .Cols(8).Width = 0
            .Cols(9).Width = 10
            .Cols(5).Width = 55

            .Cols(ci.control).Visible = False
            .Cols(ci.base).Visible = False
            .Cols(ci.purchaseYear).Visible = False

            .AllowEditing = True
            ' Columns from code onward are centred and read-only; name and longname keep the
            ' default alignment.
            For n = 2 To .Cols.Count - 1
                .Cols(n).TextAlignFixed = TextAlignEnum.CenterCenter
                .Cols(n).TextAlign = TextAlignEnum.CenterCenter
                .Cols(n).AllowEditing = False
            Next n

            ' Only the version and active columns become editable, and only when the save button
            ' is visible.
            .Cols(ci.version).AllowEditing = cmdSave.Visible
            .Cols(ci.check).AllowEditing = cmdSave.Visible

            .Cols(ci.name).Caption = My.Resources.licence_shortName
            .Cols(ci.longname).Caption = My.Resources.Licence_Description
            .Cols(ci.code).Caption = My.Resources.Licence_Key
            .Cols(ci.check).Caption = My.Resources.Licence_Active
            .Cols(ci.version).Caption = My.Resources.Licence_Version
            .Cols(ci.expiry).Caption = My.Resources.Licence_Date
            .Cols(ci.purchaseVersion).Caption = My.Resources.Licence_VersionPurchased
            .Cols(ci.purchaseYear).Caption = My.Resources.Licence_YearPurchased
            .Cols(ci.control).Caption = My.Resources.Licence_Controller
            .Cols(ci.base).Caption = My.Resources.Licence_Base
            .Cols(ci.currentVersion).Caption = My.Resources.Licence_Media

            ' A Boolean data type makes the active column show a checkbox, whose value
            ' WriteNewLicence later tests as the text "TRUE".
            .Cols(ci.check).DataType = GetType(Boolean)

            .Sort(SortFlags.Ascending, ci.name)
            .Styles.Editor.BackColor = Color.PeachPuff

        End With
    End Sub

    ''' <summary>
    ''' Appends one grid row per record. Codes missing from the program list get name "xxx" and
    ''' media version "---", and HideLicences uses that marker to find them.
    ''' </summary>
    Private Sub AddProgramToList(ByVal param() As String)
        Dim rw As Row
        rw = fxLicence.Rows.Add
        Dim pinfo As GlobalDefinition.programListType = GetProgramKeyInfo(CInt(param(ci.code)))
        If pinfo.shortname Is Nothing Then
            rw(ci.name) = "xxx"
            rw(ci.currentVersion) = "---"
        Else
            rw(ci.longname) = pinfo.longname
            rw(ci.name) = pinfo.shortname
            rw(ci.currentVersion) = pinfo.version
        End If
        rw(ci.base) = param(ci.base)
        ' Every record starts as active, so saving without edits keeps all records.
        rw(ci.check) = CheckEnum.Checked
        rw(ci.code) = param(ci.code)
        rw(ci.control) = param(ci.control)
        rw(ci.expiry) = param(ci.expiry)
        rw(ci.purchaseYear) = param(ci.purchaseYear)
        rw(ci.purchaseVersion) = param(ci.purchaseVersion)
        rw(ci.version) = param(ci.version)

    End Sub

#End Region

#Region "cmd Routines"

    Private Sub cmdReadLicence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReadLicence(_licenceFile)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        WriteNewLicence()
    End Sub


#End Region

#Region "new licence File"

    Private Sub WriteNewLicence()
        ' The text written here uses the same layout ReadProgramList parses, so the API can
        ' convert it back into binary.
        Dim asciiFile As String = Path.Combine(GlobalFunctions.GetBasePath(True), "LicenceAscii.ZenneliaLicence")
        Dim newLicenceFile As String
        Dim licenceDir As String
        Dim fileTitle As String

        Dim writer As New System.IO.StreamWriter(asciiFile)

        writer.WriteLine(_header(0))
        writer.WriteLine(txUpdateExpires.Text)
        writer.WriteLine(_header(2))
        writer.WriteLine(_header(3))

        'new table
        For Each rw As Row In fxLicence.Rows
            ' Index 0 is the grid's caption row; rows whose box was cleared are left out of the
            ' new licence.
            If rw.Index > 0 And (rw(ci.check).ToString.ToUpper = "TRUE") Then
                writer.WriteLine(rw(ci.code).ToString)
                writer.WriteLine(rw(ci.base).ToString)
                writer.WriteLine(rw(ci.control).ToString)
                writer.WriteLine(rw(ci.version).ToString)
                writer.WriteLine(rw(ci.expiry).ToString)

            End If
        Next

        writer.Close()

        ' Builds a unique name such as FLDISK_00042_new_<guid>.FLZ; the customer number is padded
        ' to five digits.
        fileTitle = "FLDISK_" & _customNumber.ToString("00000") & "_new_" & Guid.NewGuid.ToString & ".FLZ"
        licenceDir = ServiceFunctions.GetLicenceBackupPath("FLZ")

        newLicenceFile = Path.Combine(licenceDir, fileTitle)

        Try
            ' The return value is not checked here, so only exceptions reach the message below.
            Zennelia.API.FLDisk.WriteBinFile(asciiFile, newLicenceFile)
            'dirty copy:
            Dim binFile As String = newLicenceFile.Replace("FLZ", "BIN")
            ' Replace works on the whole path string, so the copy gets the same name with BIN in
            ' place of FLZ.
            System.IO.File.Copy(newLicenceFile, binFile)

            MsgBox(My.Resources.NeueLizenzdateiImBackupVerzeichnisErstellt & vbCrLf & My.Resources.ZurVerwendungMussDieNeueLizenzZuerstAktiviertWerden)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Runs whether the conversion worked or raised an error.
        Me.Close()

    End Sub

#End Region

#Region "programlist"
    ''' <summary>
    ''' Returns the first entry whose code matches. When none does, control falls off the end, so
    ''' the caller gets the type's default value and tests its shortname for Nothing.
    ''' </summary>
    Private Function GetProgramKeyInfo(ByVal code As Integer) As GlobalDefinition.programListType
        For Each proc As GlobalDefinition.programListType In _programList
            If proc.code = code Then
                Return proc
            End If
        Next
    End Function
#End Region

#Region "legacy routines"
    ''' <summary>
    ''' Only rows marked "xxx" are changed. Such a row is shown only when the all-licences box is
    ''' ticked and its active state equals checkstatus; rows of known programs are never hidden
    ''' here.
    ''' </summary>
    Private Sub HideLicences(ByVal checkstatus As Boolean)
        Dim checked As Boolean
        ' Redraw is suspended so that the grid is not repainted for each row whose visibility
        ' changes.
        fxLicence.Redraw = False
        For Each rw As Row In fxLicence.Rows
            If rw.Index > 0 Then
                checked = rw(ci.check)
                If rw(ci.name).ToString = "xxx" Then
                    If (chkAllLicence.Checked = True) And (checked = checkstatus) Then
                        rw.Visible = True
                    Else
                        rw.Visible = False

                    End If
                End If
            End If
        Next
        fxLicence.Redraw = True

        fxLicence.Sort(SortFlags.Ascending, ci.name)
        fxLicence.Refresh()

    End Sub

    Private Sub chkAllLicence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllLicence.Click
        fxLicence.Redraw = False
        If chkAllLicence.Checked = True Then
            ' When the box is ticked, unknown rows that are active become visible; otherwise all
            ' of them are hidden.
            HideLicences(True)
        Else
            HideLicences(False)
        End If
        fxLicence.Redraw = True

    End Sub
#End Region

#Region "FlexGrid Routines"


    Private Sub fxLicence_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fxLicence.AfterEdit
        Dim rw As Row = fxLicence.Rows(fxLicence.Row)

    End Sub

    Private Sub fxLicence_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fxLicence.DoubleClick

        ' Only a double-click in the name column starts a program.
        If fxLicence.Col <> 0 Then Exit Sub


        ' The code cell holds the text read from the file and is converted to Integer for the
        ' comparison.
        Dim code As Integer = fxLicence.Rows(fxLicence.Row)(ci.code)
        ' Each matching list entry starts its own process from the program path, with its own
        ' start parameters.
        For Each proc As GlobalDefinition.programListType In _programList
            If proc.code = code Then
                Dim newProcess As New System.Diagnostics.Process()

                newProcess.StartInfo.FileName = Path.Combine(GlobalFunctions.GetProgramPath(False), proc.exename & ".EXE")
                newProcess.StartInfo.Arguments = proc.startparameter
                newProcess.Start()
            End If
        Next
    End Sub

    Private Sub fxLicence_OwnerDrawCell(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles fxLicence.OwnerDrawCell
        GlobalFunctions.flexOwnerDraw(e, fxLicence)
    End Sub

#End Region

End Class
