<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilerListBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblListName = New System.Windows.Forms.Label()
        Me.lstList = New System.Windows.Forms.ListBox()
        Me.DragTimer = New System.Windows.Forms.Timer(Me.components)
        Me.timToolTip = New System.Windows.Forms.Timer(Me.components)
        Me.lblNumItems = New System.Windows.Forms.Label()
        Me.pnlBackground = New System.Windows.Forms.Panel()
        Me.btnNew = New SSButton()
        Me.pnlBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblListName
        '
        Me.lblListName.AutoSize = True
        Me.lblListName.BackColor = System.Drawing.Color.Transparent
        Me.lblListName.Location = New System.Drawing.Point(0, 0)
        Me.lblListName.Name = "lblListName"
        Me.lblListName.Size = New System.Drawing.Size(43, 13)
        Me.lblListName.TabIndex = 0
        Me.lblListName.Text = "Cabinet"
        Me.lblListName.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lstList
        '
        Me.lstList.AllowDrop = True
        Me.lstList.BackColor = System.Drawing.SystemColors.Window
        Me.lstList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstList.FormattingEnabled = True
        Me.lstList.IntegralHeight = False
        Me.lstList.ItemHeight = 16
        Me.lstList.Location = New System.Drawing.Point(3, 3)
        Me.lstList.Name = "lstList"
        Me.lstList.Size = New System.Drawing.Size(166, 127)
        Me.lstList.Sorted = True
        Me.lstList.TabIndex = 1
        '
        'DragTimer
        '
        Me.DragTimer.Interval = 250
        '
        'timToolTip
        '
        Me.timToolTip.Enabled = True
        Me.timToolTip.Interval = 500
        '
        'lblNumItems
        '
        Me.lblNumItems.AutoSize = True
        Me.lblNumItems.BackColor = System.Drawing.Color.Transparent
        Me.lblNumItems.Location = New System.Drawing.Point(57, 0)
        Me.lblNumItems.Name = "lblNumItems"
        Me.lblNumItems.Size = New System.Drawing.Size(55, 13)
        Me.lblNumItems.TabIndex = 3
        Me.lblNumItems.Text = "(0 articles)"
        Me.lblNumItems.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlBackground
        '
        Me.pnlBackground.Controls.Add(Me.lstList)
        Me.pnlBackground.Location = New System.Drawing.Point(15, 25)
        Me.pnlBackground.Name = "pnlBackground"
        Me.pnlBackground.Size = New System.Drawing.Size(200, 148)
        Me.pnlBackground.TabIndex = 4
        '
        'btnNew
        '
        Me.btnNew.AllowDrop = True
        Me.btnNew.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnNew.IsDefault = False
        Me.btnNew.Location = New System.Drawing.Point(161, -1)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(78, 23)
        Me.btnNew.TabIndex = 2
        Me.btnNew.TabStop = False
        Me.btnNew.Text = "&New"
        '
        'FilerListBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.pnlBackground)
        Me.Controls.Add(Me.lblNumItems)
        Me.Controls.Add(Me.lblListName)
        Me.Name = "FilerListBox"
        Me.Size = New System.Drawing.Size(239, 176)
        Me.pnlBackground.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblListName As System.Windows.Forms.Label
    Friend WithEvents lstList As System.Windows.Forms.ListBox
    Friend WithEvents DragTimer As System.Windows.Forms.Timer
    Friend WithEvents timToolTip As System.Windows.Forms.Timer
    Friend WithEvents lblNumItems As System.Windows.Forms.Label
    Friend WithEvents pnlBackground As System.Windows.Forms.Panel
    Friend WithEvents btnNew As Filer_2012.SSButton

End Class
