<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Registration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Dim BaloonToolTip1 As CBalloonToolTip = New CBalloonToolTip
        Dim BaloonToolTip2 As CBalloonToolTip = New CBalloonToolTip
        Dim BaloonToolTip3 As CBalloonToolTip = New CBalloonToolTip
        Dim BaloonToolTip4 As CBalloonToolTip = New CBalloonToolTip
        Dim BaloonToolTip5 As CBalloonToolTip = New CBalloonToolTip
        Dim BaloonToolTip6 As CBalloonToolTip = New CBalloonToolTip
        Dim BaloonToolTip7 As CBalloonToolTip = New CBalloonToolTip
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Registration))
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.txt_CDKey1 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_CDKey2 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_CDKey3 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_ACT1 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_ACT2 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_ACT3 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_RegID = New Microsoft.Web.WebUtil.WebTextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btn_Close
        '
        Me.btn_Close.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.ForeColor = System.Drawing.Color.Navy
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(295, 138)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(67, 23)
        Me.btn_Close.TabIndex = 8
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = False
        '
        'btn_OK
        '
        Me.btn_OK.BackColor = System.Drawing.SystemColors.Control
        Me.btn_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OK.ForeColor = System.Drawing.Color.Navy
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.Location = New System.Drawing.Point(224, 138)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(65, 23)
        Me.btn_OK.TabIndex = 7
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'txt_CDKey1
        '
        Me.txt_CDKey1.BackColor = System.Drawing.Color.White
        BaloonToolTip1.BackColor = 0
        BaloonToolTip1.Centered = True
        BaloonToolTip1.DelayTime = 4000
        BaloonToolTip1.ForeColor = 0
        BaloonToolTip1.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip1.PopupOnDemand = False
        BaloonToolTip1.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip1.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        BaloonToolTip1.TipText = Nothing
        BaloonToolTip1.Title = Nothing
        BaloonToolTip1.VisibleTime = 4000
        Me.txt_CDKey1.BaloonToolTip = BaloonToolTip1
        Me.txt_CDKey1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CDKey1.Centered = True
        Me.txt_CDKey1.DecimalPlace = 2
        Me.txt_CDKey1.EnterColor = System.Drawing.Color.White
        Me.txt_CDKey1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CDKey1.ForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.LeaveColor = System.Drawing.Color.White
        Me.txt_CDKey1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.ListView = Nothing
        Me.txt_CDKey1.Location = New System.Drawing.Point(163, 49)
        Me.txt_CDKey1.Max = 999999999999.0
        Me.txt_CDKey1.MaxLength = 6
        Me.txt_CDKey1.Min = -999999999999.0
        Me.txt_CDKey1.Name = "txt_CDKey1"
        Me.txt_CDKey1.SearchColumnIndex = 0
        Me.txt_CDKey1.Size = New System.Drawing.Size(100, 20)
        Me.txt_CDKey1.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.UpperCase
        Me.txt_CDKey1.TabIndex = 0
        Me.txt_CDKey1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_CDKey1.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey1.ToolTipDelayTime = CType(4000, Long)
        Me.txt_CDKey1.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_CDKey1.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.ToolTipIconType = CBalloonToolTip.ttIconType.TTNoIcon
        Me.txt_CDKey1.ToolTipStyle = CBalloonToolTip.ttStyleEnum.TTBalloon
        Me.txt_CDKey1.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_CDKey2
        '
        Me.txt_CDKey2.BackColor = System.Drawing.Color.White
        BaloonToolTip2.BackColor = 0
        BaloonToolTip2.Centered = True
        BaloonToolTip2.DelayTime = 4000
        BaloonToolTip2.ForeColor = 0
        BaloonToolTip2.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip2.PopupOnDemand = False
        BaloonToolTip2.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip2.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        BaloonToolTip2.TipText = Nothing
        BaloonToolTip2.Title = Nothing
        BaloonToolTip2.VisibleTime = 4000
        Me.txt_CDKey2.BaloonToolTip = BaloonToolTip2
        Me.txt_CDKey2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CDKey2.Centered = True
        Me.txt_CDKey2.DecimalPlace = 2
        Me.txt_CDKey2.EnterColor = System.Drawing.Color.White
        Me.txt_CDKey2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CDKey2.ForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.LeaveColor = System.Drawing.Color.White
        Me.txt_CDKey2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.ListView = Nothing
        Me.txt_CDKey2.Location = New System.Drawing.Point(269, 49)
        Me.txt_CDKey2.Max = 999999999999.0
        Me.txt_CDKey2.MaxLength = 6
        Me.txt_CDKey2.Min = -999999999999.0
        Me.txt_CDKey2.Name = "txt_CDKey2"
        Me.txt_CDKey2.SearchColumnIndex = 0
        Me.txt_CDKey2.Size = New System.Drawing.Size(100, 20)
        Me.txt_CDKey2.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.UpperCase
        Me.txt_CDKey2.TabIndex = 1
        Me.txt_CDKey2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_CDKey2.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey2.ToolTipDelayTime = CType(4000, Long)
        Me.txt_CDKey2.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_CDKey2.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.ToolTipIconType = CBalloonToolTip.ttIconType.TTNoIcon
        Me.txt_CDKey2.ToolTipStyle = CBalloonToolTip.ttStyleEnum.TTBalloon
        Me.txt_CDKey2.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_CDKey3
        '
        Me.txt_CDKey3.BackColor = System.Drawing.Color.White
        BaloonToolTip3.BackColor = 0
        BaloonToolTip3.Centered = True
        BaloonToolTip3.DelayTime = 4000
        BaloonToolTip3.ForeColor = 0
        BaloonToolTip3.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip3.PopupOnDemand = False
        BaloonToolTip3.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip3.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        BaloonToolTip3.TipText = Nothing
        BaloonToolTip3.Title = Nothing
        BaloonToolTip3.VisibleTime = 4000
        Me.txt_CDKey3.BaloonToolTip = BaloonToolTip3
        Me.txt_CDKey3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CDKey3.Centered = True
        Me.txt_CDKey3.DecimalPlace = 2
        Me.txt_CDKey3.EnterColor = System.Drawing.Color.White
        Me.txt_CDKey3.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CDKey3.ForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.LeaveColor = System.Drawing.Color.White
        Me.txt_CDKey3.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.ListView = Nothing
        Me.txt_CDKey3.Location = New System.Drawing.Point(375, 49)
        Me.txt_CDKey3.Max = 999999999999.0
        Me.txt_CDKey3.MaxLength = 6
        Me.txt_CDKey3.Min = -999999999999.0
        Me.txt_CDKey3.Name = "txt_CDKey3"
        Me.txt_CDKey3.SearchColumnIndex = 0
        Me.txt_CDKey3.Size = New System.Drawing.Size(100, 20)
        Me.txt_CDKey3.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.UpperCase
        Me.txt_CDKey3.TabIndex = 2
        Me.txt_CDKey3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_CDKey3.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey3.ToolTipDelayTime = CType(4000, Long)
        Me.txt_CDKey3.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_CDKey3.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.ToolTipIconType = CBalloonToolTip.ttIconType.TTNoIcon
        Me.txt_CDKey3.ToolTipStyle = CBalloonToolTip.ttStyleEnum.TTBalloon
        Me.txt_CDKey3.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_ACT1
        '
        Me.txt_ACT1.BackColor = System.Drawing.Color.White
        BaloonToolTip4.BackColor = 0
        BaloonToolTip4.Centered = True
        BaloonToolTip4.DelayTime = 4000
        BaloonToolTip4.ForeColor = 0
        BaloonToolTip4.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip4.PopupOnDemand = False
        BaloonToolTip4.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip4.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        BaloonToolTip4.TipText = Nothing
        BaloonToolTip4.Title = Nothing
        BaloonToolTip4.VisibleTime = 4000
        Me.txt_ACT1.BaloonToolTip = BaloonToolTip4
        Me.txt_ACT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ACT1.Centered = True
        Me.txt_ACT1.DecimalPlace = 2
        Me.txt_ACT1.EnterColor = System.Drawing.Color.White
        Me.txt_ACT1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ACT1.ForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.LeaveColor = System.Drawing.Color.White
        Me.txt_ACT1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.ListView = Nothing
        Me.txt_ACT1.Location = New System.Drawing.Point(163, 106)
        Me.txt_ACT1.Max = 999999999999.0
        Me.txt_ACT1.MaxLength = 6
        Me.txt_ACT1.Min = -999999999999.0
        Me.txt_ACT1.Name = "txt_ACT1"
        Me.txt_ACT1.SearchColumnIndex = 0
        Me.txt_ACT1.Size = New System.Drawing.Size(100, 20)
        Me.txt_ACT1.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.UpperCase
        Me.txt_ACT1.TabIndex = 3
        Me.txt_ACT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_ACT1.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_ACT1.ToolTipDelayTime = CType(4000, Long)
        Me.txt_ACT1.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_ACT1.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.ToolTipIconType = CBalloonToolTip.ttIconType.TTNoIcon
        Me.txt_ACT1.ToolTipStyle = CBalloonToolTip.ttStyleEnum.TTBalloon
        Me.txt_ACT1.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_ACT2
        '
        Me.txt_ACT2.BackColor = System.Drawing.Color.White
        BaloonToolTip5.BackColor = 0
        BaloonToolTip5.Centered = True
        BaloonToolTip5.DelayTime = 4000
        BaloonToolTip5.ForeColor = 0
        BaloonToolTip5.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip5.PopupOnDemand = False
        BaloonToolTip5.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip5.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        BaloonToolTip5.TipText = Nothing
        BaloonToolTip5.Title = Nothing
        BaloonToolTip5.VisibleTime = 4000
        Me.txt_ACT2.BaloonToolTip = BaloonToolTip5
        Me.txt_ACT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ACT2.Centered = True
        Me.txt_ACT2.DecimalPlace = 2
        Me.txt_ACT2.EnterColor = System.Drawing.Color.White
        Me.txt_ACT2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ACT2.ForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.LeaveColor = System.Drawing.Color.White
        Me.txt_ACT2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.ListView = Nothing
        Me.txt_ACT2.Location = New System.Drawing.Point(269, 105)
        Me.txt_ACT2.Max = 999999999999.0
        Me.txt_ACT2.MaxLength = 6
        Me.txt_ACT2.Min = -999999999999.0
        Me.txt_ACT2.Name = "txt_ACT2"
        Me.txt_ACT2.SearchColumnIndex = 0
        Me.txt_ACT2.Size = New System.Drawing.Size(100, 20)
        Me.txt_ACT2.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.UpperCase
        Me.txt_ACT2.TabIndex = 4
        Me.txt_ACT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_ACT2.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_ACT2.ToolTipDelayTime = CType(4000, Long)
        Me.txt_ACT2.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_ACT2.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.ToolTipIconType = CBalloonToolTip.ttIconType.TTNoIcon
        Me.txt_ACT2.ToolTipStyle = CBalloonToolTip.ttStyleEnum.TTBalloon
        Me.txt_ACT2.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_ACT3
        '
        Me.txt_ACT3.BackColor = System.Drawing.Color.White
        BaloonToolTip6.BackColor = 0
        BaloonToolTip6.Centered = True
        BaloonToolTip6.DelayTime = 4000
        BaloonToolTip6.ForeColor = 0
        BaloonToolTip6.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip6.PopupOnDemand = False
        BaloonToolTip6.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip6.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        BaloonToolTip6.TipText = Nothing
        BaloonToolTip6.Title = Nothing
        BaloonToolTip6.VisibleTime = 4000
        Me.txt_ACT3.BaloonToolTip = BaloonToolTip6
        Me.txt_ACT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ACT3.Centered = True
        Me.txt_ACT3.DecimalPlace = 2
        Me.txt_ACT3.EnterColor = System.Drawing.Color.White
        Me.txt_ACT3.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ACT3.ForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.LeaveColor = System.Drawing.Color.White
        Me.txt_ACT3.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.ListView = Nothing
        Me.txt_ACT3.Location = New System.Drawing.Point(375, 105)
        Me.txt_ACT3.Max = 999999999999.0
        Me.txt_ACT3.MaxLength = 6
        Me.txt_ACT3.Min = -999999999999.0
        Me.txt_ACT3.Name = "txt_ACT3"
        Me.txt_ACT3.SearchColumnIndex = 0
        Me.txt_ACT3.Size = New System.Drawing.Size(100, 20)
        Me.txt_ACT3.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.UpperCase
        Me.txt_ACT3.TabIndex = 5
        Me.txt_ACT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_ACT3.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_ACT3.ToolTipDelayTime = CType(4000, Long)
        Me.txt_ACT3.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_ACT3.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.ToolTipIconType = CBalloonToolTip.ttIconType.TTNoIcon
        Me.txt_ACT3.ToolTipStyle = CBalloonToolTip.ttStyleEnum.TTBalloon
        Me.txt_ACT3.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_RegID
        '
        Me.txt_RegID.BackColor = System.Drawing.Color.White
        BaloonToolTip7.BackColor = 0
        BaloonToolTip7.Centered = True
        BaloonToolTip7.DelayTime = 4000
        BaloonToolTip7.ForeColor = 0
        BaloonToolTip7.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip7.PopupOnDemand = False
        BaloonToolTip7.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip7.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        BaloonToolTip7.TipText = Nothing
        BaloonToolTip7.Title = Nothing
        BaloonToolTip7.VisibleTime = 4000
        Me.txt_RegID.BaloonToolTip = BaloonToolTip7
        Me.txt_RegID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_RegID.Centered = True
        Me.txt_RegID.DecimalPlace = 2
        Me.txt_RegID.EnterColor = System.Drawing.Color.White
        Me.txt_RegID.EnterForeColor = System.Drawing.Color.Black
        Me.txt_RegID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RegID.ForeColor = System.Drawing.Color.Black
        Me.txt_RegID.LeaveColor = System.Drawing.Color.White
        Me.txt_RegID.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_RegID.ListView = Nothing
        Me.txt_RegID.Location = New System.Drawing.Point(163, 78)
        Me.txt_RegID.Max = 999999999999.0
        Me.txt_RegID.Min = -999999999999.0
        Me.txt_RegID.Name = "txt_RegID"
        Me.txt_RegID.ReadOnly = True
        Me.txt_RegID.SearchColumnIndex = 0
        Me.txt_RegID.Size = New System.Drawing.Size(312, 20)
        Me.txt_RegID.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.UpperCase
        Me.txt_RegID.TabIndex = 475
        Me.txt_RegID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_RegID.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_RegID.ToolTipDelayTime = CType(4000, Long)
        Me.txt_RegID.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_RegID.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_RegID.ToolTipIconType = CBalloonToolTip.ttIconType.TTNoIcon
        Me.txt_RegID.ToolTipStyle = CBalloonToolTip.ttStyleEnum.TTBalloon
        Me.txt_RegID.ToolTipVisibleTime = CType(4000, Long)
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.White
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel1.LinkVisited = True
        Me.LinkLabel1.Location = New System.Drawing.Point(53, 178)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(429, 13)
        Me.LinkLabel1.TabIndex = 481
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Please Click here to open Activation Page ( Needs Internet  Connectivity )"
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.AliceBlue
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(57, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(101, 13)
        Me.Label7.TabIndex = 480
        Me.Label7.Tag = "NoTheme"
        Me.Label7.Text = "Activation Key"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(57, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 478
        Me.Label8.Tag = "NoTheme"
        Me.Label8.Text = "CdKey"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(10, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(156, 25)
        Me.Label10.TabIndex = 477
        Me.Label10.Tag = "NoTheme"
        Me.Label10.Text = "Registration"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(57, 81)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 13)
        Me.Label9.TabIndex = 479
        Me.Label9.Tag = "NoTheme"
        Me.Label9.Text = "Registration Id"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Navy
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(368, 138)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(107, 23)
        Me.Button1.TabIndex = 486
        Me.Button1.Text = "Try Demo"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(176, 227)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 14)
        Me.Label1.TabIndex = 492
        Me.Label1.Text = "Sample Softworks Pvt Ltd"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(52, 269)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(428, 14)
        Me.Label5.TabIndex = 491
        Me.Label5.Text = "Contact : 55501000-02 , 55502000. Email : contact@softworks.example"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Location = New System.Drawing.Point(63, 248)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(407, 14)
        Me.Label6.TabIndex = 490
        Me.Label6.Text = "12 , Sample Tower , Sample Place , Sample City , 000000"
        '
        'frm_Registration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(533, 293)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt_RegID)
        Me.Controls.Add(Me.txt_ACT3)
        Me.Controls.Add(Me.txt_ACT2)
        Me.Controls.Add(Me.txt_ACT1)
        Me.Controls.Add(Me.txt_CDKey3)
        Me.Controls.Add(Me.txt_CDKey2)
        Me.Controls.Add(Me.txt_CDKey1)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frm_Registration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration of Web-E-Xbrl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents txt_CDKey1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CDKey2 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CDKey3 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_ACT1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_ACT2 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_ACT3 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_RegID As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
