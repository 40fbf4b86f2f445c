<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class diaSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.gbxAPI = New System.Windows.Forms.GroupBox()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.txtApiKey = New System.Windows.Forms.TextBox()
        Me.chkShowKey = New System.Windows.Forms.CheckBox()
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.lblTicketStatus = New System.Windows.Forms.Label()
        Me.gbxGame = New System.Windows.Forms.GroupBox()
        Me.lblLeague = New System.Windows.Forms.Label()
        Me.cboLeagues = New System.Windows.Forms.ComboBox()
        Me.btnLoadLeagues = New System.Windows.Forms.Button()
        Me.lblSeason = New System.Windows.Forms.Label()
        Me.cboSeasons = New System.Windows.Forms.ComboBox()
        Me.btnLoadSeasons = New System.Windows.Forms.Button()
        Me.lblDivision = New System.Windows.Forms.Label()
        Me.cboDivisions = New System.Windows.Forms.ComboBox()
        Me.btnLoadDivisions = New System.Windows.Forms.Button()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.dtpTo = New System.Windows.Forms.DateTimePicker()
        Me.chkAllDates = New System.Windows.Forms.CheckBox()
        Me.btnLoadGames = New System.Windows.Forms.Button()
        Me.lstGames = New System.Windows.Forms.ListBox()
        Me.lblGamesCount = New System.Windows.Forms.Label()
        Me.lblGameId = New System.Windows.Forms.Label()
        Me.txtGameId = New System.Windows.Forms.TextBox()
        Me.lblGameHint = New System.Windows.Forms.Label()
        Me.gbxPolling = New System.Windows.Forms.GroupBox()
        Me.lblPoll = New System.Windows.Forms.Label()
        Me.nudPollInterval = New System.Windows.Forms.NumericUpDown()
        Me.lblExport = New System.Windows.Forms.Label()
        Me.txtExportFolder = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbxAPI.SuspendLayout()
        Me.gbxGame.SuspendLayout()
        Me.gbxPolling.SuspendLayout()
        CType(Me.nudPollInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(562, 628)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'gbxAPI
        '
        Me.gbxAPI.Controls.Add(Me.lblKey)
        Me.gbxAPI.Controls.Add(Me.txtApiKey)
        Me.gbxAPI.Controls.Add(Me.chkShowKey)
        Me.gbxAPI.Controls.Add(Me.btnLogin)
        Me.gbxAPI.Controls.Add(Me.lblTicketStatus)
        Me.gbxAPI.ForeColor = System.Drawing.Color.White
        Me.gbxAPI.Location = New System.Drawing.Point(12, 12)
        Me.gbxAPI.Name = "gbxAPI"
        Me.gbxAPI.Size = New System.Drawing.Size(696, 84)
        Me.gbxAPI.TabIndex = 0
        Me.gbxAPI.TabStop = False
        Me.gbxAPI.Text = "HockeyShift Stats API (stats.api.digitalshift.ca)"
        '
        'lblKey
        '
        Me.lblKey.AutoSize = True
        Me.lblKey.Location = New System.Drawing.Point(12, 25)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(48, 13)
        Me.lblKey.TabIndex = 0
        Me.lblKey.Text = "API Key:"
        '
        'txtApiKey
        '
        Me.txtApiKey.ForeColor = System.Drawing.Color.Black
        Me.txtApiKey.Location = New System.Drawing.Point(90, 22)
        Me.txtApiKey.Name = "txtApiKey"
        Me.txtApiKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtApiKey.Size = New System.Drawing.Size(520, 20)
        Me.txtApiKey.TabIndex = 1
        '
        'chkShowKey
        '
        Me.chkShowKey.AutoSize = True
        Me.chkShowKey.Location = New System.Drawing.Point(622, 24)
        Me.chkShowKey.Name = "chkShowKey"
        Me.chkShowKey.Size = New System.Drawing.Size(53, 17)
        Me.chkShowKey.TabIndex = 2
        Me.chkShowKey.Text = "Show"
        Me.chkShowKey.UseVisualStyleBackColor = True
        '
        'btnLogin
        '
        Me.btnLogin.ForeColor = System.Drawing.Color.Black
        Me.btnLogin.Location = New System.Drawing.Point(12, 50)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(150, 24)
        Me.btnLogin.TabIndex = 3
        Me.btnLogin.Text = "Login / Get Ticket"
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'lblTicketStatus
        '
        Me.lblTicketStatus.Location = New System.Drawing.Point(170, 55)
        Me.lblTicketStatus.Name = "lblTicketStatus"
        Me.lblTicketStatus.Size = New System.Drawing.Size(510, 18)
        Me.lblTicketStatus.TabIndex = 4
        Me.lblTicketStatus.Text = "No ticket"
        '
        'gbxGame
        '
        Me.gbxGame.Controls.Add(Me.lblLeague)
        Me.gbxGame.Controls.Add(Me.cboLeagues)
        Me.gbxGame.Controls.Add(Me.btnLoadLeagues)
        Me.gbxGame.Controls.Add(Me.lblSeason)
        Me.gbxGame.Controls.Add(Me.cboSeasons)
        Me.gbxGame.Controls.Add(Me.btnLoadSeasons)
        Me.gbxGame.Controls.Add(Me.lblDivision)
        Me.gbxGame.Controls.Add(Me.cboDivisions)
        Me.gbxGame.Controls.Add(Me.btnLoadDivisions)
        Me.gbxGame.Controls.Add(Me.lblFrom)
        Me.gbxGame.Controls.Add(Me.dtpFrom)
        Me.gbxGame.Controls.Add(Me.lblTo)
        Me.gbxGame.Controls.Add(Me.dtpTo)
        Me.gbxGame.Controls.Add(Me.chkAllDates)
        Me.gbxGame.Controls.Add(Me.btnLoadGames)
        Me.gbxGame.Controls.Add(Me.lstGames)
        Me.gbxGame.Controls.Add(Me.lblGamesCount)
        Me.gbxGame.Controls.Add(Me.lblGameId)
        Me.gbxGame.Controls.Add(Me.txtGameId)
        Me.gbxGame.Controls.Add(Me.lblGameHint)
        Me.gbxGame.ForeColor = System.Drawing.Color.White
        Me.gbxGame.Location = New System.Drawing.Point(12, 104)
        Me.gbxGame.Name = "gbxGame"
        Me.gbxGame.Size = New System.Drawing.Size(696, 422)
        Me.gbxGame.TabIndex = 1
        Me.gbxGame.TabStop = False
        Me.gbxGame.Text = "League / Season / Division / Game"
        '
        'lblLeague
        '
        Me.lblLeague.AutoSize = True
        Me.lblLeague.Location = New System.Drawing.Point(12, 25)
        Me.lblLeague.Name = "lblLeague"
        Me.lblLeague.Size = New System.Drawing.Size(46, 13)
        Me.lblLeague.TabIndex = 0
        Me.lblLeague.Text = "League:"
        '
        'cboLeagues
        '
        Me.cboLeagues.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLeagues.FormattingEnabled = True
        Me.cboLeagues.Location = New System.Drawing.Point(90, 22)
        Me.cboLeagues.Name = "cboLeagues"
        Me.cboLeagues.Size = New System.Drawing.Size(400, 21)
        Me.cboLeagues.TabIndex = 1
        '
        'btnLoadLeagues
        '
        Me.btnLoadLeagues.ForeColor = System.Drawing.Color.Black
        Me.btnLoadLeagues.Location = New System.Drawing.Point(500, 20)
        Me.btnLoadLeagues.Name = "btnLoadLeagues"
        Me.btnLoadLeagues.Size = New System.Drawing.Size(180, 24)
        Me.btnLoadLeagues.TabIndex = 2
        Me.btnLoadLeagues.Text = "1) Load Leagues"
        Me.btnLoadLeagues.UseVisualStyleBackColor = True
        '
        'lblSeason
        '
        Me.lblSeason.AutoSize = True
        Me.lblSeason.Location = New System.Drawing.Point(12, 55)
        Me.lblSeason.Name = "lblSeason"
        Me.lblSeason.Size = New System.Drawing.Size(46, 13)
        Me.lblSeason.TabIndex = 3
        Me.lblSeason.Text = "Season:"
        '
        'cboSeasons
        '
        Me.cboSeasons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeasons.FormattingEnabled = True
        Me.cboSeasons.Location = New System.Drawing.Point(90, 52)
        Me.cboSeasons.Name = "cboSeasons"
        Me.cboSeasons.Size = New System.Drawing.Size(400, 21)
        Me.cboSeasons.TabIndex = 4
        '
        'btnLoadSeasons
        '
        Me.btnLoadSeasons.ForeColor = System.Drawing.Color.Black
        Me.btnLoadSeasons.Location = New System.Drawing.Point(500, 50)
        Me.btnLoadSeasons.Name = "btnLoadSeasons"
        Me.btnLoadSeasons.Size = New System.Drawing.Size(180, 24)
        Me.btnLoadSeasons.TabIndex = 5
        Me.btnLoadSeasons.Text = "2) Load Seasons"
        Me.btnLoadSeasons.UseVisualStyleBackColor = True
        '
        'lblDivision
        '
        Me.lblDivision.AutoSize = True
        Me.lblDivision.Location = New System.Drawing.Point(12, 85)
        Me.lblDivision.Name = "lblDivision"
        Me.lblDivision.Size = New System.Drawing.Size(47, 13)
        Me.lblDivision.TabIndex = 6
        Me.lblDivision.Text = "Division:"
        '
        'cboDivisions
        '
        Me.cboDivisions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDivisions.FormattingEnabled = True
        Me.cboDivisions.Location = New System.Drawing.Point(90, 82)
        Me.cboDivisions.Name = "cboDivisions"
        Me.cboDivisions.Size = New System.Drawing.Size(400, 21)
        Me.cboDivisions.TabIndex = 7
        '
        'btnLoadDivisions
        '
        Me.btnLoadDivisions.ForeColor = System.Drawing.Color.Black
        Me.btnLoadDivisions.Location = New System.Drawing.Point(500, 80)
        Me.btnLoadDivisions.Name = "btnLoadDivisions"
        Me.btnLoadDivisions.Size = New System.Drawing.Size(180, 24)
        Me.btnLoadDivisions.TabIndex = 8
        Me.btnLoadDivisions.Text = "3) Load Divisions"
        Me.btnLoadDivisions.UseVisualStyleBackColor = True
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(12, 117)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(33, 13)
        Me.lblFrom.TabIndex = 9
        Me.lblFrom.Text = "From:"
        '
        'dtpFrom
        '
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFrom.Location = New System.Drawing.Point(90, 113)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(110, 20)
        Me.dtpFrom.TabIndex = 10
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(210, 117)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(23, 13)
        Me.lblTo.TabIndex = 11
        Me.lblTo.Text = "To:"
        '
        'dtpTo
        '
        Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTo.Location = New System.Drawing.Point(240, 113)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(110, 20)
        Me.dtpTo.TabIndex = 12
        '
        'chkAllDates
        '
        Me.chkAllDates.AutoSize = True
        Me.chkAllDates.Location = New System.Drawing.Point(370, 116)
        Me.chkAllDates.Name = "chkAllDates"
        Me.chkAllDates.Size = New System.Drawing.Size(67, 17)
        Me.chkAllDates.TabIndex = 13
        Me.chkAllDates.Text = "All dates"
        Me.chkAllDates.UseVisualStyleBackColor = True
        '
        'btnLoadGames
        '
        Me.btnLoadGames.ForeColor = System.Drawing.Color.Black
        Me.btnLoadGames.Location = New System.Drawing.Point(500, 111)
        Me.btnLoadGames.Name = "btnLoadGames"
        Me.btnLoadGames.Size = New System.Drawing.Size(180, 24)
        Me.btnLoadGames.TabIndex = 14
        Me.btnLoadGames.Text = "4) Load Games"
        Me.btnLoadGames.UseVisualStyleBackColor = True
        '
        'lstGames
        '
        Me.lstGames.FormattingEnabled = True
        Me.lstGames.HorizontalScrollbar = True
        Me.lstGames.Location = New System.Drawing.Point(12, 144)
        Me.lstGames.Name = "lstGames"
        Me.lstGames.Size = New System.Drawing.Size(668, 225)
        Me.lstGames.TabIndex = 15
        '
        'lblGamesCount
        '
        Me.lblGamesCount.ForeColor = System.Drawing.Color.Silver
        Me.lblGamesCount.Location = New System.Drawing.Point(12, 372)
        Me.lblGamesCount.Name = "lblGamesCount"
        Me.lblGamesCount.Size = New System.Drawing.Size(668, 16)
        Me.lblGamesCount.TabIndex = 16
        '
        'lblGameId
        '
        Me.lblGameId.AutoSize = True
        Me.lblGameId.Location = New System.Drawing.Point(12, 395)
        Me.lblGameId.Name = "lblGameId"
        Me.lblGameId.Size = New System.Drawing.Size(52, 13)
        Me.lblGameId.TabIndex = 17
        Me.lblGameId.Text = "Game ID:"
        '
        'txtGameId
        '
        Me.txtGameId.Location = New System.Drawing.Point(90, 392)
        Me.txtGameId.Name = "txtGameId"
        Me.txtGameId.Size = New System.Drawing.Size(200, 20)
        Me.txtGameId.TabIndex = 18
        '
        'lblGameHint
        '
        Me.lblGameHint.AutoSize = True
        Me.lblGameHint.ForeColor = System.Drawing.Color.Silver
        Me.lblGameHint.Location = New System.Drawing.Point(300, 395)
        Me.lblGameHint.Name = "lblGameHint"
        Me.lblGameHint.Size = New System.Drawing.Size(257, 13)
        Me.lblGameHint.TabIndex = 19
        Me.lblGameHint.Text = "(select a game above, or type the Game ID manually)"
        '
        'gbxPolling
        '
        Me.gbxPolling.Controls.Add(Me.lblPoll)
        Me.gbxPolling.Controls.Add(Me.nudPollInterval)
        Me.gbxPolling.Controls.Add(Me.lblExport)
        Me.gbxPolling.Controls.Add(Me.txtExportFolder)
        Me.gbxPolling.ForeColor = System.Drawing.Color.White
        Me.gbxPolling.Location = New System.Drawing.Point(12, 534)
        Me.gbxPolling.Name = "gbxPolling"
        Me.gbxPolling.Size = New System.Drawing.Size(696, 84)
        Me.gbxPolling.TabIndex = 2
        Me.gbxPolling.TabStop = False
        Me.gbxPolling.Text = "Polling / Export"
        '
        'lblPoll
        '
        Me.lblPoll.AutoSize = True
        Me.lblPoll.Location = New System.Drawing.Point(12, 25)
        Me.lblPoll.Name = "lblPoll"
        Me.lblPoll.Size = New System.Drawing.Size(70, 13)
        Me.lblPoll.TabIndex = 0
        Me.lblPoll.Text = "Poll every (s):"
        '
        'nudPollInterval
        '
        Me.nudPollInterval.Location = New System.Drawing.Point(110, 22)
        Me.nudPollInterval.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.nudPollInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPollInterval.Name = "nudPollInterval"
        Me.nudPollInterval.Size = New System.Drawing.Size(60, 20)
        Me.nudPollInterval.TabIndex = 1
        Me.nudPollInterval.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblExport
        '
        Me.lblExport.AutoSize = True
        Me.lblExport.Location = New System.Drawing.Point(12, 53)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(72, 13)
        Me.lblExport.TabIndex = 2
        Me.lblExport.Text = "Export Folder:"
        '
        'txtExportFolder
        '
        Me.txtExportFolder.Location = New System.Drawing.Point(110, 50)
        Me.txtExportFolder.Name = "txtExportFolder"
        Me.txtExportFolder.Size = New System.Drawing.Size(570, 20)
        Me.txtExportFolder.TabIndex = 3
        '
        'diaSettings
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(720, 669)
        Me.Controls.Add(Me.gbxPolling)
        Me.Controls.Add(Me.gbxGame)
        Me.Controls.Add(Me.gbxAPI)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "diaSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HockeyShift API - Settings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbxAPI.ResumeLayout(False)
        Me.gbxAPI.PerformLayout()
        Me.gbxGame.ResumeLayout(False)
        Me.gbxGame.PerformLayout()
        Me.gbxPolling.ResumeLayout(False)
        Me.gbxPolling.PerformLayout()
        CType(Me.nudPollInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents gbxAPI As System.Windows.Forms.GroupBox
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents txtApiKey As System.Windows.Forms.TextBox
    Friend WithEvents chkShowKey As System.Windows.Forms.CheckBox
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents lblTicketStatus As System.Windows.Forms.Label
    Friend WithEvents gbxGame As System.Windows.Forms.GroupBox
    Friend WithEvents lblLeague As System.Windows.Forms.Label
    Friend WithEvents cboLeagues As System.Windows.Forms.ComboBox
    Friend WithEvents btnLoadLeagues As System.Windows.Forms.Button
    Friend WithEvents lblSeason As System.Windows.Forms.Label
    Friend WithEvents cboSeasons As System.Windows.Forms.ComboBox
    Friend WithEvents btnLoadSeasons As System.Windows.Forms.Button
    Friend WithEvents lblDivision As System.Windows.Forms.Label
    Friend WithEvents cboDivisions As System.Windows.Forms.ComboBox
    Friend WithEvents btnLoadDivisions As System.Windows.Forms.Button
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkAllDates As System.Windows.Forms.CheckBox
    Friend WithEvents btnLoadGames As System.Windows.Forms.Button
    Friend WithEvents lstGames As System.Windows.Forms.ListBox
    Friend WithEvents lblGamesCount As System.Windows.Forms.Label
    Friend WithEvents lblGameId As System.Windows.Forms.Label
    Friend WithEvents txtGameId As System.Windows.Forms.TextBox
    Friend WithEvents lblGameHint As System.Windows.Forms.Label
    Friend WithEvents gbxPolling As System.Windows.Forms.GroupBox
    Friend WithEvents lblPoll As System.Windows.Forms.Label
    Friend WithEvents nudPollInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblExport As System.Windows.Forms.Label
    Friend WithEvents txtExportFolder As System.Windows.Forms.TextBox

End Class
