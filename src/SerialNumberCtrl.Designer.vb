Partial Class SerialNumberCtrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtSerial1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial4 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial5 As System.Windows.Forms.TextBox
    Friend WithEvents ctxSerial As System.Windows.Forms.ContextMenu
    Friend WithEvents itmClearContents As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtSerial1 = New System.Windows.Forms.TextBox
        Me.ctxSerial = New System.Windows.Forms.ContextMenu
        Me.itmClearContents = New System.Windows.Forms.MenuItem
        Me.txtSerial2 = New System.Windows.Forms.TextBox
        Me.txtSerial3 = New System.Windows.Forms.TextBox
        Me.txtSerial4 = New System.Windows.Forms.TextBox
        Me.txtSerial5 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtSerial1
        '
        Me.txtSerial1.ContextMenu = Me.ctxSerial
        Me.txtSerial1.Location = New System.Drawing.Point(0, 0)
        Me.txtSerial1.MaxLength = 5
        Me.txtSerial1.Name = "txtSerial1"
        Me.txtSerial1.Size = New System.Drawing.Size(64, 21)
        Me.txtSerial1.TabIndex = 0
        Me.txtSerial1.Text = ""
        '
        'ctxSerial
        '
        Me.ctxSerial.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmClearContents})
        '
        'itmClearContents
        '
        Me.itmClearContents.Index = 0
        Me.itmClearContents.ShowShortcut = False
        Me.itmClearContents.Text = "&Clear Contents"
        '
        'txtSerial2
        '
        Me.txtSerial2.ContextMenu = Me.ctxSerial
        Me.txtSerial2.Location = New System.Drawing.Point(72, 0)
        Me.txtSerial2.MaxLength = 5
        Me.txtSerial2.Name = "txtSerial2"
        Me.txtSerial2.Size = New System.Drawing.Size(64, 21)
        Me.txtSerial2.TabIndex = 1
        Me.txtSerial2.Text = ""
        '
        'txtSerial3
        '
        Me.txtSerial3.ContextMenu = Me.ctxSerial
        Me.txtSerial3.Location = New System.Drawing.Point(144, 0)
        Me.txtSerial3.MaxLength = 5
        Me.txtSerial3.Name = "txtSerial3"
        Me.txtSerial3.Size = New System.Drawing.Size(64, 21)
        Me.txtSerial3.TabIndex = 2
        Me.txtSerial3.Text = ""
        '
        'txtSerial4
        '
        Me.txtSerial4.ContextMenu = Me.ctxSerial
        Me.txtSerial4.Location = New System.Drawing.Point(216, 0)
        Me.txtSerial4.MaxLength = 5
        Me.txtSerial4.Name = "txtSerial4"
        Me.txtSerial4.Size = New System.Drawing.Size(64, 21)
        Me.txtSerial4.TabIndex = 3
        Me.txtSerial4.Text = ""
        '
        'txtSerial5
        '
        Me.txtSerial5.ContextMenu = Me.ctxSerial
        Me.txtSerial5.Location = New System.Drawing.Point(288, 0)
        Me.txtSerial5.MaxLength = 5
        Me.txtSerial5.Name = "txtSerial5"
        Me.txtSerial5.Size = New System.Drawing.Size(64, 21)
        Me.txtSerial5.TabIndex = 4
        Me.txtSerial5.Text = ""
        '
        'SerialNumberCtrl
        '
        Me.Controls.Add(Me.txtSerial1)
        Me.Controls.Add(Me.txtSerial2)
        Me.Controls.Add(Me.txtSerial3)
        Me.Controls.Add(Me.txtSerial4)
        Me.Controls.Add(Me.txtSerial5)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "SerialNumberCtrl"
        Me.Size = New System.Drawing.Size(352, 22)
        Me.ResumeLayout(False)

    End Sub

End Class
