<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogBasis
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogBasis))
        Me.messageBox = New System.Windows.Forms.ListBox
        Me.cmdExit = New System.Windows.Forms.Button
        Me.TimerInstallationStart = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'messageBox
        '
        Me.messageBox.AccessibleDescription = Nothing
        Me.messageBox.AccessibleName = Nothing
        resources.ApplyResources(Me.messageBox, "messageBox")
        Me.messageBox.BackgroundImage = Nothing
        Me.messageBox.Font = Nothing
        Me.messageBox.FormattingEnabled = True
        Me.messageBox.Name = "messageBox"
        Me.messageBox.Tag = "intern"
        '
        'cmdExit
        '
        Me.cmdExit.AccessibleDescription = Nothing
        Me.cmdExit.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdExit, "cmdExit")
        Me.cmdExit.BackgroundImage = Nothing
        Me.cmdExit.Font = Nothing
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'TimerInstallationStart
        '
        '
        'frmDialogBasis
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.messageBox)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.Name = "frmDialogBasis"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents messageBox As System.Windows.Forms.ListBox
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents TimerInstallationStart As System.Windows.Forms.Timer
End Class
