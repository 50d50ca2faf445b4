<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLScript
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLScript))
        Me.txSQLScriptPath = New System.Windows.Forms.TextBox
        Me.cmdSearchSQLScriptFile = New System.Windows.Forms.Button
        Me.ListSQLResults = New System.Windows.Forms.ListBox
        Me.cmdSQLExecute = New System.Windows.Forms.Button
        Me.listSQLScriptFiles = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbSQLScriptServer = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdRunAll = New System.Windows.Forms.Button
        Me.cmdUp = New System.Windows.Forms.Button
        Me.cmdDown = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txSQLScriptPath
        '
        resources.ApplyResources(Me.txSQLScriptPath, "txSQLScriptPath")
        Me.txSQLScriptPath.Name = "txSQLScriptPath"
        '
        'cmdSearchSQLScriptFile
        '
        resources.ApplyResources(Me.cmdSearchSQLScriptFile, "cmdSearchSQLScriptFile")
        Me.cmdSearchSQLScriptFile.Name = "cmdSearchSQLScriptFile"
        Me.cmdSearchSQLScriptFile.UseVisualStyleBackColor = True
        '
        'ListSQLResults
        '
        Me.ListSQLResults.FormattingEnabled = True
        resources.ApplyResources(Me.ListSQLResults, "ListSQLResults")
        Me.ListSQLResults.Name = "ListSQLResults"
        '
        'cmdSQLExecute
        '
        resources.ApplyResources(Me.cmdSQLExecute, "cmdSQLExecute")
        Me.cmdSQLExecute.Name = "cmdSQLExecute"
        Me.cmdSQLExecute.UseVisualStyleBackColor = True
        '
        'listSQLScriptFiles
        '
        Me.listSQLScriptFiles.FormattingEnabled = True
        resources.ApplyResources(Me.listSQLScriptFiles, "listSQLScriptFiles")
        Me.listSQLScriptFiles.Name = "listSQLScriptFiles"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lbSQLScriptServer
        '
        resources.ApplyResources(Me.lbSQLScriptServer, "lbSQLScriptServer")
        Me.lbSQLScriptServer.Name = "lbSQLScriptServer"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'cmdRunAll
        '
        resources.ApplyResources(Me.cmdRunAll, "cmdRunAll")
        Me.cmdRunAll.Name = "cmdRunAll"
        Me.cmdRunAll.UseVisualStyleBackColor = True
        '
        'cmdUp
        '
        resources.ApplyResources(Me.cmdUp, "cmdUp")
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        resources.ApplyResources(Me.cmdDown, "cmdDown")
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'frmSQLScript
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.cmdRunAll)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbSQLScriptServer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.listSQLScriptFiles)
        Me.Controls.Add(Me.cmdSQLExecute)
        Me.Controls.Add(Me.ListSQLResults)
        Me.Controls.Add(Me.cmdSearchSQLScriptFile)
        Me.Controls.Add(Me.txSQLScriptPath)
        Me.Name = "frmSQLScript"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txSQLScriptPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearchSQLScriptFile As System.Windows.Forms.Button
    Friend WithEvents ListSQLResults As System.Windows.Forms.ListBox
    Friend WithEvents cmdSQLExecute As System.Windows.Forms.Button
    Friend WithEvents listSQLScriptFiles As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbSQLScriptServer As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdRunAll As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
End Class
