''' <summary>
''' Builds a product extract list report in ActiveReports unbound mode from the shared table
''' gPrintDBTable, turning on the columns whose mudt項目情報 entries are flagged. The constructor loads
''' the layout resource, and InitializeReport binds sections and controls by name and by position.
''' DataInitialize then sets header captions and visibility through subヘッダー項目設定処理, registers the
''' report fields and fills the fixed header values. FetchData walks the table with the cursor mintI
''' and copies each selected row's flagged columns into fields, while Detail_Format adds a bookmark
''' chosen by gint出力順位 and shades alternate rows. PageHeader_Format shows the store code and name in
''' store order, and resets the band counter mintBand that the row shading reads.
''' </summary>
Public Class Rpt商品抽出リスト
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Row cursor into gPrintDBTable used by FetchData; it starts at zero and only ever moves
    ''' forward, one step per fetch, so each table row is visited once per run.
    ''' </summary>
    Private mintI As Integer
    ''' <summary>
    ''' Band counter for the alternating row colour. FetchData adds one for each selected row,
    ''' PageHeader_Format sets it back to zero, and Detail_Format reads its parity to pick the
    ''' background.
    ''' </summary>
    Private mintBand As Integer = 1
    Private mintGyo As Integer
    Private mintDataMax As Integer
    ''' <summary>
    ''' The row count is read from gPrintDBTable when the report object is created, not when it
    ''' runs, so the table must already be filled before the constructor is called. Rows added later
    ''' are never fetched.
    ''' </summary>
    Private mintDitailMax As Integer = gPrintDBTable.Rows.Count
    Private mintMaxPage As Integer
    Private mintPage As Integer
    Private mbln1LinePrint As Boolean

    '### 2021.11.22 Add Start ************************************** ###

    Public Sub New()
        ' The order matters here: the base report is built first, then the section fields are
        ' cleared, then InitializeReport loads the layout and rebinds every section and control
        ' that the event handlers use.
        MyBase.New()

        '初期化
        ReportHeader = Nothing
        PageHeader = Nothing
        GroupHeader1 = Nothing
        Detail = Nothing
        Me.GroupFooter1 = Nothing
        PageFooter = Nothing
        Me.ReportFooter = Nothing

        '### 2021.11.22 Update Start ************************************ ###
        Call InitializeReport()

        mintGyo = 0
        '### 2021.11.22 Update End   ************************************ ###

    End Sub

    ''' <summary>
    ''' Because these section fields are WithEvents, the Handles clauses on Detail.Format,
    ''' PageHeader.Format and PageFooter.Format attach only once InitializeReport assigns the
    ''' sections loaded from the layout.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter

    'デザイナーのコントロール用変数を宣言
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private LabelTenpo As DataDynamics.ActiveReports.Label
    Private lblHTENPOCD As DataDynamics.ActiveReports.Label
    Private lblHTENPONM As DataDynamics.ActiveReports.Label
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private Line2 As DataDynamics.ActiveReports.Line
    Private Line4 As DataDynamics.ActiveReports.Line
    Private lblHcd As DataDynamics.ActiveReports.Label
    Private lblHscd As DataDynamics.ActiveReports.Label
    Private lblHnm As DataDynamics.ActiveReports.Label
    Private lblHkana As DataDynamics.ActiveReports.Label
    Private lblHkikaku As DataDynamics.ActiveReports.Label
    Private lblHbumon As DataDynamics.ActiveReports.Label
    Private lblHclass As DataDynamics.ActiveReports.Label
    Private lblHMaker As DataDynamics.ActiveReports.Label
    Private lblHrepot As DataDynamics.ActiveReports.Label
    Private lblHsiire As DataDynamics.ActiveReports.Label
    Private lblHuritax As DataDynamics.ActiveReports.Label
    Private lblHsirtax As DataDynamics.ActiveReports.Label
    Private lblHitak As DataDynamics.ActiveReports.Label
    Private lblHsetkub As DataDynamics.ActiveReports.Label
    Private lblHnkubn1 As DataDynamics.ActiveReports.Label
    Private lblHnkubn2 As DataDynamics.ActiveReports.Label
    Private lblHpbaisu As DataDynamics.ActiveReports.Label
    Private lblHmix As DataDynamics.ActiveReports.Label
    Private lblHtanaban As DataDynamics.ActiveReports.Label
    Private lblHtanto As DataDynamics.ActiveReports.Label
    Private lblHtani As DataDynamics.ActiveReports.Label
    Private lblHirisuu As DataDynamics.ActiveReports.Label
    Private lblHteika As DataDynamics.ActiveReports.Label
    Private lblHukins As DataDynamics.ActiveReports.Label
    Private lblHukin As DataDynamics.ActiveReports.Label
    Private lblHdkins As DataDynamics.ActiveReports.Label
    Private lblHdkin As DataDynamics.ActiveReports.Label
    Private lblHhinban As DataDynamics.ActiveReports.Label
    Private lblHcolono As DataDynamics.ActiveReports.Label
    Private lblHsizeno As DataDynamics.ActiveReports.Label
    Private lblHsyukyu As DataDynamics.ActiveReports.Label
    Private lblHdosuu As DataDynamics.ActiveReports.Label
    Private lblHyouryou As DataDynamics.ActiveReports.Label
    Private lblHudate As DataDynamics.ActiveReports.Label
    Private lblHkinkyu As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The Detail labels below carry the per-row values. subヘッダー項目設定処理 makes a label visible only
    ''' when its column flag is set, and Detail_Format reads the text of several of them to build
    ''' bookmarks.
    ''' </summary>
    Private lblIDKIN As DataDynamics.ActiveReports.Label
    Private lblCD As DataDynamics.ActiveReports.Label
    Private lblSCD As DataDynamics.ActiveReports.Label
    Private lblNM As DataDynamics.ActiveReports.Label
    Private lblTenpoCd As DataDynamics.ActiveReports.Label
    Private lblTenpoNm As DataDynamics.ActiveReports.Label
    Private lblKANA As DataDynamics.ActiveReports.Label
    Private lblKIKAKU As DataDynamics.ActiveReports.Label
    Private lblBUMON As DataDynamics.ActiveReports.Label
    Private lblCLASS As DataDynamics.ActiveReports.Label
    Private lblMAKER As DataDynamics.ActiveReports.Label
    Private lblREPOT As DataDynamics.ActiveReports.Label
    Private lblSIIRE As DataDynamics.ActiveReports.Label
    Private lblURITAX As DataDynamics.ActiveReports.Label
    Private lblSIRTAX As DataDynamics.ActiveReports.Label
    Private lblITAK As DataDynamics.ActiveReports.Label
    Private lblSETKUB As DataDynamics.ActiveReports.Label
    Private lblNKUBN1 As DataDynamics.ActiveReports.Label
    Private lblNKUBN2 As DataDynamics.ActiveReports.Label
    Private lblPBAISU As DataDynamics.ActiveReports.Label
    Private lblMIX As DataDynamics.ActiveReports.Label
    Private lblTANABAN As DataDynamics.ActiveReports.Label
    Private lblTANTO As DataDynamics.ActiveReports.Label
    Private lblTANI As DataDynamics.ActiveReports.Label
    Private lblIRISUU As DataDynamics.ActiveReports.Label
    Private lblTEIKA As DataDynamics.ActiveReports.Label
    Private lblUKINS As DataDynamics.ActiveReports.Label
    Private lblUKIN As DataDynamics.ActiveReports.Label
    Private lblDKINS As DataDynamics.ActiveReports.Label
    Private lblDKIN As DataDynamics.ActiveReports.Label
    Private lblHINBAN As DataDynamics.ActiveReports.Label
    Private lblCOLONO As DataDynamics.ActiveReports.Label
    Private lblSIZENO As DataDynamics.ActiveReports.Label
    Private lblSYUKYU As DataDynamics.ActiveReports.Label
    Private lblDOSUU As DataDynamics.ActiveReports.Label
    Private lblYOURYOU As DataDynamics.ActiveReports.Label
    Private lblUDATE As DataDynamics.ActiveReports.Label
    Private lblKINKYU As DataDynamics.ActiveReports.Label

    ''' <summary>
    ''' Loads the report layout from the embedded resource named here, using this type's assembly.
    ''' It then fetches each section by name and each control by its index in that section's
    ''' Controls collection. Any change to control order in the layout must be matched here. A
    ''' shifted index either binds the wrong control or fails the CType cast when the types differ,
    ''' for example a Line where a Label is expected.
    ''' </summary>
    Public Sub InitializeReport()
        '### 2021.11.22 Update Start ************************************ ###
        Me.LoadLayout(Me.GetType, "Frm商品抽出一覧.Rpt商品抽出リスト.rpx")
        '### 2021.11.22 Update Start ************************************ ###

        '各オブジェクトと変数の関連付け
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        ' The section names passed to Sections must match the names in the layout file exactly. A
        ' missing name leaves the field unset, and its Format handler then never fires.
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)

        'PageHeader
        txtHead = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.TextBox)
        ' PageHeader controls are taken purely by position: indexes 0 through 93 must follow the
        ' layout's order. The column caption labels lblHcd through lblHkinkyu occupy positions 59
        ' to 93.
        lblDATE = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Label1 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Label3 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Label4 = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        txtPGMID = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        txtVer = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        txtSEQ = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.TextBox)
        txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        LabelTenpo = CType(Me.PageHeader.Controls(12), DataDynamics.ActiveReports.Label)
        lblHTENPOCD = CType(Me.PageHeader.Controls(13), DataDynamics.ActiveReports.Label)
        lblHTENPONM = CType(Me.PageHeader.Controls(14), DataDynamics.ActiveReports.Label)
        lbl1 = CType(Me.PageHeader.Controls(15), DataDynamics.ActiveReports.Label)
        lbl2 = CType(Me.PageHeader.Controls(16), DataDynamics.ActiveReports.Label)
        lbl3 = CType(Me.PageHeader.Controls(17), DataDynamics.ActiveReports.Label)
        lbl4 = CType(Me.PageHeader.Controls(18), DataDynamics.ActiveReports.Label)
        lbl5 = CType(Me.PageHeader.Controls(19), DataDynamics.ActiveReports.Label)
        lbl6 = CType(Me.PageHeader.Controls(20), DataDynamics.ActiveReports.Label)
        lbl1Kara = CType(Me.PageHeader.Controls(21), DataDynamics.ActiveReports.Label)
        lbl2Kara = CType(Me.PageHeader.Controls(22), DataDynamics.ActiveReports.Label)
        lbl4Kara = CType(Me.PageHeader.Controls(23), DataDynamics.ActiveReports.Label)
        lbl3Kara = CType(Me.PageHeader.Controls(24), DataDynamics.ActiveReports.Label)
        lbl1From = CType(Me.PageHeader.Controls(25), DataDynamics.ActiveReports.Label)
        lbl1To = CType(Me.PageHeader.Controls(26), DataDynamics.ActiveReports.Label)
        lbl2From = CType(Me.PageHeader.Controls(27), DataDynamics.ActiveReports.Label)
        lbl2To = CType(Me.PageHeader.Controls(28), DataDynamics.ActiveReports.Label)
        lbl3From = CType(Me.PageHeader.Controls(29), DataDynamics.ActiveReports.Label)
        lbl4From = CType(Me.PageHeader.Controls(30), DataDynamics.ActiveReports.Label)
        lbl3To = CType(Me.PageHeader.Controls(31), DataDynamics.ActiveReports.Label)
        lbl4To = CType(Me.PageHeader.Controls(32), DataDynamics.ActiveReports.Label)
        lbl5Kara = CType(Me.PageHeader.Controls(33), DataDynamics.ActiveReports.Label)
        lbl6Kara = CType(Me.PageHeader.Controls(34), DataDynamics.ActiveReports.Label)
        lbl5From = CType(Me.PageHeader.Controls(35), DataDynamics.ActiveReports.Label)
        lbl6From = CType(Me.PageHeader.Controls(36), DataDynamics.ActiveReports.Label)
        lbl5To = CType(Me.PageHeader.Controls(37), DataDynamics.ActiveReports.Label)
        lbl6To = CType(Me.PageHeader.Controls(38), DataDynamics.ActiveReports.Label)
        lbl7 = CType(Me.PageHeader.Controls(39), DataDynamics.ActiveReports.Label)
        lbl8 = CType(Me.PageHeader.Controls(40), DataDynamics.ActiveReports.Label)
        lbl7Kara = CType(Me.PageHeader.Controls(41), DataDynamics.ActiveReports.Label)
        lbl8Kara = CType(Me.PageHeader.Controls(42), DataDynamics.ActiveReports.Label)
        lbl7From = CType(Me.PageHeader.Controls(43), DataDynamics.ActiveReports.Label)
        lbl8From = CType(Me.PageHeader.Controls(44), DataDynamics.ActiveReports.Label)
        lbl7To = CType(Me.PageHeader.Controls(45), DataDynamics.ActiveReports.Label)
        lbl8To = CType(Me.PageHeader.Controls(46), DataDynamics.ActiveReports.Label)
        lbl9 = CType(Me.PageHeader.Controls(47), DataDynamics.ActiveReports.Label)
        lbl10 = CType(Me.PageHeader.Controls(48), DataDynamics.ActiveReports.Label)
        lbl9Kara = CType(Me.PageHeader.Controls(49), DataDynamics.ActiveReports.Label)
        lbl9From = CType(Me.PageHeader.Controls(50), DataDynamics.ActiveReports.Label)
        lbl10From = CType(Me.PageHeader.Controls(51), DataDynamics.ActiveReports.Label)
        lbl9To = CType(Me.PageHeader.Controls(52), DataDynamics.ActiveReports.Label)
        lbl10To = CType(Me.PageHeader.Controls(53), DataDynamics.ActiveReports.Label)
        lbl10Kara = CType(Me.PageHeader.Controls(54), DataDynamics.ActiveReports.Label)
        lbl11 = CType(Me.PageHeader.Controls(55), DataDynamics.ActiveReports.Label)
        lbl12 = CType(Me.PageHeader.Controls(56), DataDynamics.ActiveReports.Label)
        Line2 = CType(Me.PageHeader.Controls(57), DataDynamics.ActiveReports.Line)
        Line4 = CType(Me.PageHeader.Controls(58), DataDynamics.ActiveReports.Line)
        lblHcd = CType(Me.PageHeader.Controls(59), DataDynamics.ActiveReports.Label)
        lblHscd = CType(Me.PageHeader.Controls(60), DataDynamics.ActiveReports.Label)
        lblHnm = CType(Me.PageHeader.Controls(61), DataDynamics.ActiveReports.Label)
        lblHkana = CType(Me.PageHeader.Controls(62), DataDynamics.ActiveReports.Label)
        lblHkikaku = CType(Me.PageHeader.Controls(63), DataDynamics.ActiveReports.Label)
        lblHbumon = CType(Me.PageHeader.Controls(64), DataDynamics.ActiveReports.Label)
        lblHclass = CType(Me.PageHeader.Controls(65), DataDynamics.ActiveReports.Label)
        lblHMaker = CType(Me.PageHeader.Controls(66), DataDynamics.ActiveReports.Label)
        lblHrepot = CType(Me.PageHeader.Controls(67), DataDynamics.ActiveReports.Label)
        lblHsiire = CType(Me.PageHeader.Controls(68), DataDynamics.ActiveReports.Label)
        lblHuritax = CType(Me.PageHeader.Controls(69), DataDynamics.ActiveReports.Label)
        lblHsirtax = CType(Me.PageHeader.Controls(70), DataDynamics.ActiveReports.Label)
        lblHitak = CType(Me.PageHeader.Controls(71), DataDynamics.ActiveReports.Label)
        lblHsetkub = CType(Me.PageHeader.Controls(72), DataDynamics.ActiveReports.Label)
        lblHnkubn1 = CType(Me.PageHeader.Controls(73), DataDynamics.ActiveReports.Label)
        lblHnkubn2 = CType(Me.PageHeader.Controls(74), DataDynamics.ActiveReports.Label)
        lblHpbaisu = CType(Me.PageHeader.Controls(75), DataDynamics.ActiveReports.Label)
        lblHmix = CType(Me.PageHeader.Controls(76), DataDynamics.ActiveReports.Label)
        lblHtanaban = CType(Me.PageHeader.Controls(77), DataDynamics.ActiveReports.Label)
        lblHtanto = CType(Me.PageHeader.Controls(78), DataDynamics.ActiveReports.Label)
        lblHtani = CType(Me.PageHeader.Controls(79), DataDynamics.ActiveReports.Label)
        lblHirisuu = CType(Me.PageHeader.Controls(80), DataDynamics.ActiveReports.Label)
        lblHteika = CType(Me.PageHeader.Controls(81), DataDynamics.ActiveReports.Label)
        lblHukins = CType(Me.PageHeader.Controls(82), DataDynamics.ActiveReports.Label)
        lblHukin = CType(Me.PageHeader.Controls(83), DataDynamics.ActiveReports.Label)
        lblHdkins = CType(Me.PageHeader.Controls(84), DataDynamics.ActiveReports.Label)
        lblHdkin = CType(Me.PageHeader.Controls(85), DataDynamics.ActiveReports.Label)
        lblHhinban = CType(Me.PageHeader.Controls(86), DataDynamics.ActiveReports.Label)
        lblHcolono = CType(Me.PageHeader.Controls(87), DataDynamics.ActiveReports.Label)
        lblHsizeno = CType(Me.PageHeader.Controls(88), DataDynamics.ActiveReports.Label)
        lblHsyukyu = CType(Me.PageHeader.Controls(89), DataDynamics.ActiveReports.Label)
        lblHdosuu = CType(Me.PageHeader.Controls(90), DataDynamics.ActiveReports.Label)
        lblHyouryou = CType(Me.PageHeader.Controls(91), DataDynamics.ActiveReports.Label)
        lblHudate = CType(Me.PageHeader.Controls(92), DataDynamics.ActiveReports.Label)
        lblHkinkyu = CType(Me.PageHeader.Controls(93), DataDynamics.ActiveReports.Label)

        'Detail
        lblIDKIN = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        ' Detail controls follow the same positional rule, with indexes 0 through 37. Each value
        ' label lines up with one caption label in the page header.
        lblCD = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        lblSCD = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        lblNM = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        lblTenpoCd = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        lblTenpoNm = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        lblKANA = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        lblKIKAKU = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        lblBUMON = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        lblCLASS = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        lblMAKER = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        lblREPOT = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        lblSIIRE = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        lblURITAX = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        lblSIRTAX = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        lblITAK = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Label)
        lblSETKUB = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.Label)
        lblNKUBN1 = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.Label)
        lblNKUBN2 = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Label)
        lblPBAISU = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.Label)
        lblMIX = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Label)
        lblTANABAN = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.Label)
        lblTANTO = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Label)
        lblTANI = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.Label)
        lblIRISUU = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.Label)
        lblTEIKA = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.Label)
        lblUKINS = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.Label)
        lblUKIN = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.Label)
        lblDKINS = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.Label)
        lblDKIN = CType(Me.Detail.Controls(29), DataDynamics.ActiveReports.Label)
        lblHINBAN = CType(Me.Detail.Controls(30), DataDynamics.ActiveReports.Label)
        lblCOLONO = CType(Me.Detail.Controls(31), DataDynamics.ActiveReports.Label)
        lblSIZENO = CType(Me.Detail.Controls(32), DataDynamics.ActiveReports.Label)
        lblSYUKYU = CType(Me.Detail.Controls(33), DataDynamics.ActiveReports.Label)
        lblDOSUU = CType(Me.Detail.Controls(34), DataDynamics.ActiveReports.Label)
        lblYOURYOU = CType(Me.Detail.Controls(35), DataDynamics.ActiveReports.Label)
        lblUDATE = CType(Me.Detail.Controls(36), DataDynamics.ActiveReports.Label)
        lblKINKYU = CType(Me.Detail.Controls(37), DataDynamics.ActiveReports.Label)

    End Sub
    ''' <summary>
    ''' Runs once before data is fetched. It prepares the layout for the chosen columns and
    ''' registers every named field that FetchData later writes to, so these steps must happen
    ''' before the first FetchData call. It also sets the fixed header values and the progress bar
    ''' range.
    ''' </summary>
    Private Sub Rpt商品抽出リスト_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize

        ' When gintIniTotalPage is 1, the separate page-number textbox and its label are hidden
        ' and Label6 is moved. txtTotalPage's summary is then set to run across the whole report
        ' rather than restart within a group.
        If gintIniTotalPage = 1 Then
            Label6.Left = 9.66
            txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            txtPage.Visible = False
            Label5.Visible = False
        End If


        ' Captions and column visibility are set before the fields are added, so the header
        ' reflects mudt項目情報 as it stands when the report starts.
        subヘッダー項目設定処理()

        '■■■2020.02.12 Modify End

        '帳票用フィールド追加
        Me.Fields.Add("PGMID")      'プログラムID
        ' These names are the keys used by Fields(...) in FetchData, so the list must include
        ' every name assigned there. A name that is assigned but never added has no field to hold
        ' its value.
        Me.Fields.Add("VER")        'Ver
        Me.Fields.Add("SEQ")        'SEQ
        Me.Fields.Add("DATE")       '印字日時
        '店舗情報
        Me.Fields.Add("TENPO")      '店舗コード
        '出力項目
        Me.Fields.Add("CD")
        Me.Fields.Add("SCD")
        Me.Fields.Add("NM")
        Me.Fields.Add("KANA")
        Me.Fields.Add("KIKAKU")
        Me.Fields.Add("BUMON")
        Me.Fields.Add("MAKER")
        Me.Fields.Add("CLASS")
        Me.Fields.Add("REPOT")
        Me.Fields.Add("HINBAN")
        Me.Fields.Add("COLONO")
        Me.Fields.Add("SIZENO")
        Me.Fields.Add("URITAX")
        Me.Fields.Add("SIRTAX")
        Me.Fields.Add("ITAK")
        Me.Fields.Add("SETKUB")
        Me.Fields.Add("NKUBN1")
        Me.Fields.Add("NKUBN2")
        Me.Fields.Add("PBAISU")
        Me.Fields.Add("MIX")
        Me.Fields.Add("TANABAN")
        Me.Fields.Add("TANTO")
        Me.Fields.Add("SYUKYU")
        Me.Fields.Add("DOSUU")
        Me.Fields.Add("YOURYOU")
        Me.Fields.Add("IRISUU")
        Me.Fields.Add("TANI")
        Me.Fields.Add("TEIKA")
        Me.Fields.Add("SIIRE")
        Me.Fields.Add("UKINS")
        Me.Fields.Add("UKIN")
        Me.Fields.Add("DKINS")
        Me.Fields.Add("DKIN")
        Me.Fields.Add("UDATE")
        '■■■2020.02.12 Add Start
        Me.Fields.Add("KINKYU")
        '■■■2020.02.12 Add End

        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True

        'プログラムID
        Me.Fields("PGMID").Value = "抽出一覧"
        'Ver
        Me.Fields("VER").Value = gstrVER
        'SEQ
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        '印字日時
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm")


        'DB件数
        gcntFP.mcntFPintPbar(0) = mintDitailMax - 1
        ' The progress bar's upper value is the last row index, so with 10 rows the range is 0 to
        ' 9. FetchData then writes each fetched index into slot 1 and redraws the bar.
        gcntFP.mcntFPintPbar(1) = 0
        Call gcntFP.Refresh()

    End Sub

    ''' <summary>
    ''' Called by ActiveReports for each record in unbound mode. Setting EOF to True ends the data,
    ''' and EOF False hands the current field values to the Detail section. Each call consumes
    ''' exactly one table row, whether or not that row is printed.
    ''' </summary>
    Private Sub Rpt商品抽出リスト_FetchData(sender As Object, eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        '項目数 BACK時用10/04

        Dim j As Integer = 0

        ' Worked case: with 3 rows, calls with mintI equal to 0, 1 and 2 return data, and the
        ' fourth call sets EOF. With an empty table, the first call ends the report at once.
        If mintI > mintDitailMax - 1 Then
            eArgs.EOF = True
            Exit Sub
        End If

        '印刷プログレスバー
        gcntFP.mcntFPintPbar(1) = mintI
        Call gcntFP.cntsubFP_Disp(6)

        Call gcntFP.Refresh()
        ' The row is read by position, so the table's order is the print order. Any grouping or
        ' sort order must already be applied to the table.
        Dim dr As DataRow = gPrintDBTable.Rows.Item(mintI)
        ' Rows whose SEL column is false still use up a fetch but hide the Detail section, so they
        ' print nothing. They do not advance mintBand, so the shading of the rows around them
        ' stays alternating. SEL must hold a value that CBool can convert.
        If Not CBool(dr("SEL")) Then
            Me.Detail.Visible = False
        Else
            Me.Detail.Visible = True
            'Backgroundcolor変更
            mintBand = mintBand + 1
            '項目数 BACK時用10/04
            For j = 2 To UBound(mudt項目情報)
                If mudt項目情報(j).blnFlag = True Then
                    Select Case j
                        Case 2
                            ' Numeric columns pass through CInt or CLng before formatting. Each
                            ' column must therefore hold a non-null value that converts and fits
                            ' the target type, or the conversion throws and the report stops. The
                            ' "#0" format prints the plain integer, so 7 prints as "7".
                            Fields("TENPO").Value = Format(CInt(dr("TENPO")), "#0")
                        Case 3
                            ' CD and SCD are converted with CLng rather than CInt, so these codes
                            ' may exceed the Int32 range that the other columns must stay within.
                            Fields("CD").Value = Format(CLng(dr("CD")), "#0")
                        Case 4
                            Fields("SCD").Value = Format(CLng(dr("SCD")), "#0")
                        Case 5
                            Fields("NM").Value = CStr(dr("NM"))
                        Case 6
                            Fields("KANA").Value = CStr(dr("KANA"))
                        Case 7
                            Fields("KIKAKU").Value = CStr(dr("KIKAKU"))
                        Case 8
                            Fields("BUMON").Value = Format(CInt(dr("BUMON")), "#0")
                        Case 9
                            Fields("MAKER").Value = Format(CInt(dr("MAKER")), "#0")
                        Case 10
                            Fields("CLASS").Value = Format(CInt(dr("CLASS")), "#0")
                        Case 11
                            Fields("REPOT").Value = Format(CInt(dr("REPOT")), "#0")
                        Case 12
                            Fields("HINBAN").Value = CStr(dr("HINBAN"))
                        Case 13
                            Fields("COLONO").Value = Format(CInt(dr("COLONO")), "#0")
                        Case 14
                            Fields("SIZENO").Value = Format(CInt(dr("SIZENO")), "#0")
                        Case 15
                            Fields("URITAX").Value = Format(CInt(dr("URITAX")), "#0")
                        Case 16
                            Fields("SIRTAX").Value = Format(CInt(dr("SIRTAX")), "#0")
                        Case 17
                            Fields("ITAK").Value = Format(CInt(dr("ITAK")), "#0")
                        Case 18
                            Fields("SETKUB").Value = Format(CInt(dr("SETKUB")), "#0")
                        Case 19
                            Fields("NKUBN1").Value = Format(CInt(dr("NKUBN1")), "#0")
                        Case 20
                            Fields("NKUBN2").Value = Format(CInt(dr("NKUBN2")), "#0")
                        Case 21
                            Fields("PBAISU").Value = Format(CInt(dr("PBAISU")), "#0")
                        Case 22
                            Fields("MIX").Value = Format(CInt(dr("MIX")), "#0")
                        Case 23
                            Fields("TANABAN").Value = Format(CInt(dr("TANABAN")), "#0")
                        Case 24
                            Fields("TANTO").Value = Format(CInt(dr("TANTO")), "#0")
                        Case 25
                            Fields("SYUKYU").Value = Format(CInt(dr("SYUKYU")), "#0")
                        Case 26
                            Fields("DOSUU").Value = Format(CInt(dr("DOSUU")), "#0")
                        Case 27
                            Fields("YOURYOU").Value = Format(CInt(dr("YOURYOU")), "#0")
                        Case 28
                            Fields("IRISUU").Value = Format(CInt(dr("IRISUU")), "#0")
                        Case 29
                            Fields("TANI").Value = Format(CInt(dr("TANI")), "#0")
                        Case 30
                            ' The "#,##0" format adds group separators: 1234567 prints as
                            ' "1,234,567" and 0 prints as "0". The same format is used for the
                            ' four UKINS/UKIN/DKINS/DKIN amounts.
                            Fields("TEIKA").Value = Format(CInt(dr("TEIKA")), "#,##0")
                        Case 31
                            Fields("SIIRE").Value = Format(CInt(dr("SIIRE")), "#0")
                        Case 32
                            Fields("UKINS").Value = Format(CInt(dr("UKINS")), "#,##0")
                        Case 33
                            Fields("UKIN").Value = Format(CInt(dr("UKIN")), "#,##0")
                        Case 34
                            Fields("DKINS").Value = Format(CInt(dr("DKINS")), "#,##0")
                        Case 35
                            Fields("DKIN").Value = Format(CInt(dr("DKIN")), "#,##0")
                        Case 36
                            ' The slashes in this numeric format are copied as literal text
                            ' between digit groups. An eight-digit value such as 12345678 prints
                            ' as "1234/56/78", and shorter values are padded with leading zeros.
                            Fields("UDATE").Value = Format(CInt(dr("UDATE")), "0000/00/00")
                            '■■■2020.02.12 Add Start
                        Case 37
                            Fields("KINKYU").Value = Format(CInt(dr("KINKYU")), "#0")
                            '■■■2020.02.12 Add End
                    End Select
                End If
            Next
        End If
        ' The cursor advances for selected and unselected rows alike. This keeps the EOF test
        ' above in step with the table's row count.
        mintI = mintI + 1

        ' EOF is cleared explicitly on every data-returning call, so each call tells the engine
        ' whether another record follows.
        eArgs.EOF = False

    End Sub

    Private Sub PageFooter_Format(sender As Object, e As EventArgs) Handles PageFooter.Format
    End Sub

    ''' <summary>
    ''' Runs as each detail row is laid out. It adds a navigation bookmark built from the row's
    ''' label texts, then sets the band colour. A backslash in the bookmark text places the entry
    ''' one level below a parent entry in the bookmark tree.
    ''' </summary>
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        'Bookmarkタイトルの設定
        Select Case gint出力順位
            ' Store order: the parent entry is the page's store, formatted to five digits with
            ' leading zeros, so code 12 shows as "00012", followed by the store name. The child
            ' entry is the product code and name. lblHTENPOCD.Text must hold a number for CInt to
            ' succeed.
            Case 0  '店舗順
                '店舗Groupの場合、店舗CD行追加
                Detail.AddBookmark("(店舗 : " &
                   Format(CInt(lblHTENPOCD.Text), "00000") & ")" & lblHTENPONM.Text &
                                    "\(" & "商品" & " : " &
                                   Format(CLng(lblCD.Text), "#0") & ")" & lblNM.Text)

            ' Orders 1 and 3 both produce a single-level bookmark with just the product code and
            ' name, so every product sits at the top level.
            Case 1, 3   '商品順
                '商品Groupの場合
                Detail.AddBookmark("(" & "商品" & " : " &
                   Format(CLng(lblCD.Text), "#0") & ")" & lblNM.Text)

            Case 2  '部門順
                ' Department order: the department code is padded to five digits and becomes the
                ' parent entry, and the product becomes the child under it. lblBUMON must hold
                ' numeric text.
                Detail.AddBookmark("(部門 : " &
                   Format(CInt(lblBUMON.Text), "00000") & ")" & "\" &
                                    "(" & "商品" & " : " &
                                   Format(CLng(lblCD.Text), "#0") & ")" & lblNM.Text)
        End Select
        '■■■2020.02.12 Update End

        '### 2021.11.22 Update Start ************************************ ###
        If mintBand Mod 2 = 0 Then
            ' Even values of mintBand shade the row. Odd values use Color.Empty, which leaves the
            ' section uncolored.
            Me.Detail.BackColor = Color.Gainsboro
        Else
            ' Since PageHeader_Format zeroes mintBand and each selected fetch adds one, the colour
            ' alternates between consecutive printed rows. The pattern restarts from the counter's
            ' reset value on each page.
            Me.Detail.BackColor = Color.Empty
        End If

    End Sub
    ''' <summary>
    ''' Sets the title and, for each flagged column, shows its caption label and its detail label.
    ''' The caption text comes from the item's name. Columns with their flag off are left with
    ''' whatever visibility and caption the layout file gave them.
    ''' </summary>
    Private Sub subヘッダー項目設定処理()
        'タイトル設定（但し、ヘッダー6行目の補足情報の前用の11桁をセット）
        txtHead.Text = gHeaderTitle

        '項目数 BACK時用10/04

        Dim j As Integer

        '■■■2020.02.03 upda Start


        For j = 2 To UBound(mudt項目情報)

            'PGID 出力Trueなら'PGIDの振り分け ブランク、'*' 、'-'
            If mudt項目情報(j).blnFlag = True Then
                ' The case numbers here must stay in step with the matching Select in FetchData.
                ' Adding a column means adding the same index in both places, plus a new field
                ' name in DataInitialize.
                Select Case j
                    ' Index 2, the store column, has no body: store information is shown through
                    ' the page-header store block instead of a column caption.
                    Case 2
                    Case 3
                        lblHcd.Visible = True
                        ' Every asterisk is stripped from the item name before it becomes a
                        ' caption, so a name such as "*ABC" shows as "ABC".
                        lblHcd.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblCD.Visible = True
                    Case 4
                        lblHscd.Visible = True
                        lblHscd.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblSCD.Visible = True
                    Case 5
                        lblHnm.Visible = True
                        lblHnm.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblNM.Visible = True
                    Case 6
                        lblHkana.Visible = True
                        lblHkana.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblKANA.Visible = True
                    Case 7
                        lblHkikaku.Visible = True
                        lblHkikaku.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblKIKAKU.Visible = True
                    Case 8
                        lblHbumon.Visible = True
                        lblHbumon.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblBUMON.Visible = True
                    Case 9
                        lblHMaker.Visible = True
                        lblHMaker.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblMAKER.Visible = True
                    Case 10
                        lblHclass.Visible = True
                        lblHclass.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblCLASS.Visible = True
                    Case 11
                        lblHrepot.Visible = True
                        lblHrepot.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblREPOT.Visible = True
                    Case 12
                        lblHhinban.Visible = True
                        lblHhinban.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblHINBAN.Visible = True
                    Case 13
                        lblHcolono.Visible = True
                        lblHcolono.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblCOLONO.Visible = True
                    Case 14
                        lblHsizeno.Visible = True
                        lblHsizeno.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblSIZENO.Visible = True
                    Case 15
                        lblHuritax.Visible = True
                        lblHuritax.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblURITAX.Visible = True
                    Case 16
                        lblHsirtax.Visible = True
                        lblHsirtax.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblSIRTAX.Visible = True
                    Case 17
                        lblHitak.Visible = True
                        lblHitak.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblITAK.Visible = True
                    Case 18
                        lblHsetkub.Visible = True
                        lblHsetkub.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblSETKUB.Visible = True
                    Case 19
                        lblHnkubn1.Visible = True
                        lblHnkubn1.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblNKUBN1.Visible = True
                    Case 20
                        lblHnkubn2.Visible = True
                        lblHnkubn2.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblNKUBN2.Visible = True
                    Case 21
                        lblHpbaisu.Visible = True
                        lblHpbaisu.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblPBAISU.Visible = True
                    Case 22
                        lblHmix.Visible = True
                        lblHmix.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblMIX.Visible = True
                    Case 23
                        lblHtanaban.Visible = True
                        lblHtanaban.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblTANABAN.Visible = True
                    Case 24
                        lblHtanto.Visible = True
                        lblHtanto.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblTANTO.Visible = True
                    Case 25
                        lblHsyukyu.Visible = True
                        lblHsyukyu.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblSYUKYU.Visible = True
                    Case 26
                        lblHdosuu.Visible = True
                        lblHdosuu.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblDOSUU.Visible = True
                    Case 27
                        lblHyouryou.Visible = True
                        lblHyouryou.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblYOURYOU.Visible = True
                    Case 28
                        lblHirisuu.Visible = True
                        lblHirisuu.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblIRISUU.Visible = True
                    Case 29
                        lblHtani.Visible = True
                        lblHtani.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblTANI.Visible = True
                    Case 30
                        lblHteika.Visible = True
                        lblHteika.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblTEIKA.Visible = True
                    Case 31
                        lblHsiire.Visible = True
                        lblHsiire.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblSIIRE.Visible = True
                    Case 32
                        lblHukins.Visible = True
                        lblHukins.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblUKINS.Visible = True
                    Case 33
                        lblHukin.Visible = True
                        lblHukin.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblUKIN.Visible = True
                    Case 34
                        lblHdkins.Visible = True
                        lblHdkins.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblDKINS.Visible = True
                    Case 35
                        lblHdkin.Visible = True
                        lblHdkin.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblDKIN.Visible = True
                    Case 36
                        lblHudate.Visible = True
                        lblHudate.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblUDATE.Visible = True
                        '■■■2020.02.12 Add Start
                    Case 37
                        lblHkinkyu.Visible = True
                        lblHkinkyu.Text = Replace(mudt項目情報(j).strName, "*", "")
                        lblKINKYU.Visible = True
                        '■■■2020.02.12 Add End
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs at the top of every page. In store order it fills the store block from the detail data,
    ''' and in every other order it hides that block and switches off page breaking on the group
    ''' header. It also resets mintBand so the row shading restarts on each page.
    ''' </summary>
    Private Sub PageHeader_Format(sender As Object, e As EventArgs) Handles PageHeader.Format

        ' The store block is only considered when gint出力順位 is 0, the same store order that gives
        ' store-based bookmarks in Detail_Format.
        If gint出力順位 = 0 Then

            '抽出ロック時 スルー

            If gintSyohnTenpoLock = 1 Then
                ' When gintSyohnTenpoLock is 1, the store block is hidden and its labels are not
                ' refreshed, so the store code text is left untouched.
                LabelTenpo.Visible = False
                lblHTENPOCD.Visible = False
                lblHTENPONM.Visible = False
            Else
                LabelTenpo.Visible = True
                lblHTENPOCD.Visible = True
                lblHTENPONM.Visible = True
                ' The store code is copied from whatever text the Detail label lblTenpoCd holds at
                ' the moment the header formats.
                lblHTENPOCD.Text = lblTenpoCd.Text
                ' The name is blanked before the lookup. A failed lookup therefore shows an empty
                ' name instead of the previous page's store.
                lblHTENPONM.Text = ""

                '店番
                With gobjTenpo
                    .mintKAISYA = gintIni会社
                    ' The code text must be numeric for CInt. The company code and store code are
                    ' set on the shared gobjTenpo object before its check runs.
                    .mintCD = CInt(lblHTENPOCD.Text)

                    ' The name is shown only when fncTENPO_Check returns True. Otherwise the blank
                    ' set above remains.
                    If .fncTENPO_Check = True Then
                        lblHTENPONM.Text = .mstrTENPO_Name
                    End If
                End With
            End If
        Else

            ' For non-store orders the group header is given no grouping field and set to never
            ' start a new page. These settings are re-applied every time a page header formats.
            GroupHeader1.DataField = ""

            GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.None
            LabelTenpo.Visible = False
            lblHTENPOCD.Visible = False
            lblHTENPONM.Visible = False

        End If
        ' Resetting here means the next selected row's fetch brings mintBand to 1, an odd value.
        ' With this reset, the row colours alternate within a page and the pattern restarts on
        ' each page, rather than carrying over from the last row of the previous page.
        mintBand = 0
    End Sub
End Class
