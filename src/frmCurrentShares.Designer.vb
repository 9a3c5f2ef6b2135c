Partial Class frmCurrentShares
    Inherits frmCurrentBase

#Region "Form controls declarations"
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnDelShare As System.Windows.Forms.Button
    Friend WithEvents btnConnClose As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
#End Region

#Region " Windows Form Designer generated code "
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCurrentShares))
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.btnDelShare = New System.Windows.Forms.Button
        Me.btnConnClose = New System.Windows.Forms.Button
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown1.Location = New System.Drawing.Point(455, 325)
        '
        'lblOpacity
        '
        Me.lblOpacity.Location = New System.Drawing.Point(405, 327)
        '
        'lvCurrent
        '
        Me.lvCurrent.AllowColumnReorder = False
        Me.lvCurrent.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader6, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader7})
        Me.lvCurrent.Size = New System.Drawing.Size(519, 279)
        '
        'chkTopMost
        '
        Me.chkTopMost.Location = New System.Drawing.Point(3, 298)
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "ID"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Name"
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Type"
        Me.ColumnHeader1.Width = 90
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "User"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "NetName"
        Me.ColumnHeader3.Width = 69
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Opens"
        Me.ColumnHeader5.Width = 51
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Path"
        Me.ColumnHeader7.Width = 95
        '
        'btnDelShare
        '
        Me.btnDelShare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelShare.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDelShare.Image = CType(resources.GetObject("btnDelShare.Image"), System.Drawing.Image)
        Me.btnDelShare.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelShare.Location = New System.Drawing.Point(309, 291)
        Me.btnDelShare.Name = "btnDelShare"
        Me.btnDelShare.Size = New System.Drawing.Size(90, 26)
        Me.btnDelShare.TabIndex = 9
        Me.btnDelShare.Text = "Stop sharing"
        Me.btnDelShare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDelShare.UseVisualStyleBackColor = True
        '
        'btnConnClose
        '
        Me.btnConnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConnClose.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnConnClose.Image = CType(resources.GetObject("btnConnClose.Image"), System.Drawing.Image)
        Me.btnConnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConnClose.Location = New System.Drawing.Point(405, 291)
        Me.btnConnClose.Name = "btnConnClose"
        Me.btnConnClose.Size = New System.Drawing.Size(112, 26)
        Me.btnConnClose.TabIndex = 10
        Me.btnConnClose.Text = "Close connection"
        Me.btnConnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConnClose.UseVisualStyleBackColor = True
        '
        'frmCurrentShares
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(522, 343)
        Me.Controls.Add(Me.btnConnClose)
        Me.Controls.Add(Me.btnDelShare)
        Me.Name = "frmCurrentShares"
        Me.Text = "Shared resources manager"
        Me.Controls.SetChildIndex(Me.lblOpacity, 0)
        Me.Controls.SetChildIndex(Me.lvCurrent, 0)
        Me.Controls.SetChildIndex(Me.chkTopMost, 0)
        Me.Controls.SetChildIndex(Me.btnDelShare, 0)
        Me.Controls.SetChildIndex(Me.btnConnClose, 0)
        Me.Controls.SetChildIndex(Me.NumericUpDown1, 0)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
