<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFav
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnGo = New System.Windows.Forms.Button
        Me.lvFavList = New System.Windows.Forms.ListView
        Me.Label1 = New System.Windows.Forms.Label
        Me.lnkAllTrue = New System.Windows.Forms.LinkLabel
        Me.lnkAllFalse = New System.Windows.Forms.LinkLabel
        Me.ttFav = New System.Windows.Forms.ToolTip(Me.components)
        Me.lnkAllLinkChk = New System.Windows.Forms.LinkLabel
        Me.lnkLinkChk = New System.Windows.Forms.LinkLabel
        Me.lnkKakunin = New System.Windows.Forms.LinkLabel
        Me.chkLinkOut = New System.Windows.Forms.CheckBox
        Me.lblDescript = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.LightBlue
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(592, 416)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(104, 32)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "戻る"
        Me.ttFav.SetToolTip(Me.btnCancel, "なにもせず戻ります")
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnGo
        '
        Me.btnGo.BackColor = System.Drawing.Color.LightBlue
        Me.btnGo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGo.Location = New System.Drawing.Point(464, 416)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(104, 32)
        Me.btnGo.TabIndex = 20
        Me.btnGo.Text = "取込"
        Me.ttFav.SetToolTip(Me.btnGo, "チェックされたお気に入りを取り込みます")
        Me.btnGo.UseVisualStyleBackColor = False
        '
        'lvFavList
        '
        Me.lvFavList.AutoArrange = False
        Me.lvFavList.CheckBoxes = True
        Me.lvFavList.FullRowSelect = True
        Me.lvFavList.GridLines = True
        Me.lvFavList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvFavList.HideSelection = False
        Me.lvFavList.Location = New System.Drawing.Point(24, 64)
        Me.lvFavList.MultiSelect = False
        Me.lvFavList.Name = "lvFavList"
        Me.lvFavList.Size = New System.Drawing.Size(672, 296)
        Me.lvFavList.TabIndex = 21
        Me.ttFav.SetToolTip(Me.lvFavList, "お気に入りの一覧です")
        Me.lvFavList.UseCompatibleStateImageBehavior = False
        Me.lvFavList.View = System.Windows.Forms.View.Details
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(638, 32)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "お気に入り取込"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkAllTrue
        '
        Me.lnkAllTrue.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkAllTrue.Location = New System.Drawing.Point(24, 360)
        Me.lnkAllTrue.Name = "lnkAllTrue"
        Me.lnkAllTrue.Size = New System.Drawing.Size(72, 24)
        Me.lnkAllTrue.TabIndex = 23
        Me.lnkAllTrue.TabStop = True
        Me.lnkAllTrue.Text = "全選択"
        Me.lnkAllTrue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttFav.SetToolTip(Me.lnkAllTrue, "お気に入りを全選択します")
        '
        'lnkAllFalse
        '
        Me.lnkAllFalse.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkAllFalse.Location = New System.Drawing.Point(96, 360)
        Me.lnkAllFalse.Name = "lnkAllFalse"
        Me.lnkAllFalse.Size = New System.Drawing.Size(56, 24)
        Me.lnkAllFalse.TabIndex = 24
        Me.lnkAllFalse.TabStop = True
        Me.lnkAllFalse.Text = "全解除"
        Me.lnkAllFalse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttFav.SetToolTip(Me.lnkAllFalse, "お気に入り選択を全解除します")
        '
        'lnkAllLinkChk
        '
        Me.lnkAllLinkChk.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkAllLinkChk.Location = New System.Drawing.Point(352, 360)
        Me.lnkAllLinkChk.Name = "lnkAllLinkChk"
        Me.lnkAllLinkChk.Size = New System.Drawing.Size(128, 24)
        Me.lnkAllLinkChk.TabIndex = 25
        Me.lnkAllLinkChk.TabStop = True
        Me.lnkAllLinkChk.Text = "全てのリンク切チェック"
        Me.lnkAllLinkChk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttFav.SetToolTip(Me.lnkAllLinkChk, "全てのリンク切をチェックします")
        '
        'lnkLinkChk
        '
        Me.lnkLinkChk.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkLinkChk.Location = New System.Drawing.Point(496, 360)
        Me.lnkLinkChk.Name = "lnkLinkChk"
        Me.lnkLinkChk.Size = New System.Drawing.Size(200, 24)
        Me.lnkLinkChk.TabIndex = 26
        Me.lnkLinkChk.TabStop = True
        Me.lnkLinkChk.Text = "チェックの付いたURLのリンク切チェック"
        Me.lnkLinkChk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttFav.SetToolTip(Me.lnkLinkChk, "チェックが付いているURLのリンク切をチェックします")
        '
        'lnkKakunin
        '
        Me.lnkKakunin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkKakunin.Location = New System.Drawing.Point(600, 40)
        Me.lnkKakunin.Name = "lnkKakunin"
        Me.lnkKakunin.Size = New System.Drawing.Size(96, 24)
        Me.lnkKakunin.TabIndex = 35
        Me.lnkKakunin.TabStop = True
        Me.lnkKakunin.Text = "→　リンク先確認"
        Me.lnkKakunin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttFav.SetToolTip(Me.lnkKakunin, "リンク先をブラウザで確認します")
        '
        'chkLinkOut
        '
        Me.chkLinkOut.AutoSize = True
        Me.chkLinkOut.Location = New System.Drawing.Point(532, 387)
        Me.chkLinkOut.Name = "chkLinkOut"
        Me.chkLinkOut.Size = New System.Drawing.Size(164, 16)
        Me.chkLinkOut.TabIndex = 36
        Me.chkLinkOut.Text = "リンク切のURLのチェックを外す"
        Me.ttFav.SetToolTip(Me.chkLinkOut, "リンク切のURLのチェックを外します")
        Me.chkLinkOut.UseVisualStyleBackColor = True
        '
        'lblDescript
        '
        Me.lblDescript.AutoSize = True
        Me.lblDescript.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDescript.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblDescript.Location = New System.Drawing.Point(9, 20)
        Me.lblDescript.Name = "lblDescript"
        Me.lblDescript.Size = New System.Drawing.Size(342, 36)
        Me.lblDescript.TabIndex = 37
        Me.lblDescript.Text = "接続先のサーバの状態などにより、リンク切と表示される場合もあります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "リンク切のチェック機能はあくまで目安としてご使用ください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最終的な確認は、当画面右上[リンク先確認]にてご確認ください。"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDescript)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Red
        Me.GroupBox1.Location = New System.Drawing.Point(24, 387)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(374, 65)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "リンク切チェックについて"
        '
        'frmFav
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(718, 459)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkLinkOut)
        Me.Controls.Add(Me.lnkKakunin)
        Me.Controls.Add(Me.lnkLinkChk)
        Me.Controls.Add(Me.lnkAllLinkChk)
        Me.Controls.Add(Me.lnkAllFalse)
        Me.Controls.Add(Me.lnkAllTrue)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lvFavList)
        Me.Controls.Add(Me.btnGo)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFav"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "お気に入り取込"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvFavList As System.Windows.Forms.ListView
    Friend WithEvents lnkAllTrue As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAllFalse As System.Windows.Forms.LinkLabel
    Friend WithEvents ttFav As System.Windows.Forms.ToolTip
    Friend WithEvents lnkAllLinkChk As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkLinkChk As System.Windows.Forms.LinkLabel
    Friend WithEvents chkLinkOut As System.Windows.Forms.CheckBox
    Friend WithEvents lblDescript As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lnkKakunin As System.Windows.Forms.LinkLabel
End Class
