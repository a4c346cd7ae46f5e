Option Strict Off
Option Explicit On

''' <summary>
''' Sales slip detail report. Records come from gDBTableM one at a time through FetchData. Each
''' slip's payment totals are looked up in gDBTableT while its detail lines are formatted, and the
''' footer shows the last lookup made for that slip.
''' </summary>
Public Class RptMT0504_Out
    Inherits DataDynamics.ActiveReports.ActiveReport
    ''' <summary>
    ''' Index of the next gDBTableM row to read. Only FetchData moves it and nothing resets it, so
    ''' one instance walks the table once.
    ''' </summary>
    Private mintI As Integer = 0
    ''' <summary>
    ''' Shading counter for detail lines: even prints White, odd prints WhiteSmoke.
    ''' </summary>
    Private mintShadeCount As Integer = 1
    Private mintGyo As Integer
    Private mintDataMax As Integer
    ''' <summary>
    ''' This count is taken when the instance is built, before DataInitialize runs, so gDBTableM
    ''' must already be filled by then. Rows added afterwards are never fetched, and the progress
    ''' maximum uses this same count.
    ''' </summary>
    Private mintDitailMax As Integer = gDBTableM.Rows.Count
    Private mintMaxPage As Integer
    Private mintPage As Integer
    Private mbln1LinePrint As Boolean
    Private mintSeq As Integer
    Private mintTenpo As Integer
    Private mintInitFlag As Integer
    ''' <summary>
    ''' Holds the gDBTableM row that FetchData most recently read. Detail_Format builds its
    ''' gDBTableT key from this row, so both handlers depend on it. Only FetchData assigns it.
    ''' </summary>
    Private mRow_M As DataRow
    Private objKeyValueT(7) As Object

    ''' <summary>
    ''' InitializeReport fills the section and control fields that every event handler uses. It must
    ''' run before any of those handlers fire.
    ''' </summary>
    Public Sub New()
        ' Visual Basic runs the field initializers right after this base call and before
        ' InitializeReport. That includes the row count stored in mintDitailMax, so gDBTableM is
        ' counted before the layout is loaded.
        MyBase.New()

        ' The layout is loaded and the controls are wired here, before any ActiveReports event can
        ' fire. The handlers below use the section and control fields that this call assigns.
        Call InitializeReport()
        mintGyo = 0
    End Sub
    ''' <summary>
    ''' The Handles clauses in this class attach to these WithEvents fields only when
    ''' InitializeReport assigns them. A section left unassigned raises none of the handlers here.
    ''' </summary>
    Private WithEvents GrpHead As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GrpHDENP As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents GrpFDENP As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    ''' <summary>
    ''' InitializeReport binds the GrpHead controls that follow to positions 0 to 88 of that
    ''' section. Those positions do not always follow the order of these declarations.
    ''' </summary>
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' When gintIniTotalPage is 1, DataInitialize hides txtPage and turns txtTotalPage into a
    ''' running summary over the whole report. With any other value, both keep their layout
    ''' settings.
    ''' </summary>
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Label19 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblTENPOCD and lblTENPONM are taken from GrpHead, not from a store section. Detail_Format
    ''' copies lblTENPONM's text into every bookmark.
    ''' </summary>
    Private lblTENPOCD As DataDynamics.ActiveReports.Label
    Private lblTENPONM As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblH1 to lblH30 get their text once, from entry 1 of gudt帳票ヘッダー項目Data, inside subヘッダー項目設定処理.
    ''' </summary>
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH24 As DataDynamics.ActiveReports.Label
    Private lblH25 As DataDynamics.ActiveReports.Label
    Private lblH26 As DataDynamics.ActiveReports.Label
    Private lblH27 As DataDynamics.ActiveReports.Label
    Private lblH28 As DataDynamics.ActiveReports.Label
    Private lblH29 As DataDynamics.ActiveReports.Label
    Private lblH30 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' These are search-condition slots 1 to 10. lblN holds the condition name, lblNFrom and lblNTo
    ''' hold the range ends, and lblNKara sits between them. The code here only ever sets them
    ''' visible, so any slot left unfilled keeps the visibility the layout gives it.
    ''' </summary>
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
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format reads back lblS_DATE, lblREGNO, lblDENP and lblKUBNNM from the slip header to
    ''' build each line's bookmark.
    ''' </summary>
    Private lblS_DATE As DataDynamics.ActiveReports.Label
    Private lblUTIME As DataDynamics.ActiveReports.Label
    Private lblREGNO As DataDynamics.ActiveReports.Label
    Private lblDENP As DataDynamics.ActiveReports.Label
    Private lblKUBNNM As DataDynamics.ActiveReports.Label
    Private lblKYAKU As DataDynamics.ActiveReports.Label
    Private lblTANTO As DataDynamics.ActiveReports.Label
    Private lblKyakuNM As DataDynamics.ActiveReports.Label
    Private lblGYO As DataDynamics.ActiveReports.Label
    Private lblSIIRE As DataDynamics.ActiveReports.Label
    Private lblJAN As DataDynamics.ActiveReports.Label
    Private lblBUMON As DataDynamics.ActiveReports.Label
    Private lblNM As DataDynamics.ActiveReports.Label
    Private lblKOSU As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblTENPO is the only store label inside Detail, and its text opens each bookmark.
    ''' </summary>
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblDKINS As DataDynamics.ActiveReports.Label
    Private lblUKINS As DataDynamics.ActiveReports.Label
    Private lblNEBKS As DataDynamics.ActiveReports.Label
    Private lblURKEIS As DataDynamics.ActiveReports.Label
    Private lblURKEI As DataDynamics.ActiveReports.Label
    Private lblDKEI As DataDynamics.ActiveReports.Label
    Private lblDENP_KEY As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' These are the payment slot boxes in the slip footer. Detail_Format fills a name box and an
    ''' amount box for each slot, and sub入金関係項目初期化処理 empties slots 1 to 10 before each lookup.
    ''' </summary>
    Private lblSUM_T_KIN_10 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_10 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_9 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_8 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_8 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_9 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_7 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_7 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_6 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_6 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_5 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_5 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_4 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_4 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_3 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_3 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_2 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_2 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' These two boxes are footer slot 0, holding quantity and amount. Detail_Format clears and
    ''' fills them directly rather than through the clearing routine.
    ''' </summary>
    Private lblSUM_D_URKEIS As DataDynamics.ActiveReports.TextBox
    Private lblSUM_D_KOSU As DataDynamics.ActiveReports.TextBox
    Private Label33 As DataDynamics.ActiveReports.Label
    Private Line As DataDynamics.ActiveReports.Line
    Private lblSUM_T_KIN_1 As DataDynamics.ActiveReports.TextBox
    Private Label As DataDynamics.ActiveReports.Label
    Private lblKAMOKUNM_1 As DataDynamics.ActiveReports.TextBox
    Private Line3 As DataDynamics.ActiveReports.Line
    Private Line2 As DataDynamics.ActiveReports.Line
''' <summary>
''' Assigning each WithEvents section here is what connects Detail_Format and the three group Format
''' handlers to their sections.
''' </summary>
Public Sub InitializeReport()
        ' Sections are found by name, but the controls below are taken by their position in each
        ' section's Controls list. Reordering or inserting a control in the layout file shifts
        ' every later index. That either throws on the cast or wires a field to the wrong box.
        Me.LoadLayout(Me.GetType, "MT0504.RptMT0504_Out.rpx")
        ' Sections are found by the names used in the layout file. Renaming a section there needs
        ' the same change in these strings.
        Me.GrpHead = Me.Sections("GrpHead")
        Me.GrpHTENPO = Me.Sections("GrpHTENPO")
        Me.GrpHDENP = Me.Sections("GrpHDENP")
        ' Detail, GrpHDENP, GrpFDENP and GrpFTENPO have handlers in this class. GrpHead, GrpHTENPO
        ' and GroupFooter1 are assigned but have no Format handler here.
        Me.Detail = Me.Sections("Detail")
        Me.GrpFDENP = Me.Sections("GrpFDENP")
        Me.GrpFTENPO = Me.Sections("GrpFTENPO")
        Me.GroupFooter1 = Me.Sections("GroupFooter1")
        ' GrpHead positions run from 0 to 88 with no gaps, so the layout must keep every one of
        ' these controls at the position used here.
        Me.txtHead = CType(Me.GrpHead.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.GrpHead.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.GrpHead.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.GrpHead.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.GrpHead.Controls(4), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.GrpHead.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.GrpHead.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.GrpHead.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(Me.GrpHead.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.GrpHead.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.GrpHead.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.GrpHead.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.GrpHead.Controls(12), DataDynamics.ActiveReports.Line)
        Me.Label19 = CType(Me.GrpHead.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblTENPOCD = CType(Me.GrpHead.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblTENPONM = CType(Me.GrpHead.Controls(15), DataDynamics.ActiveReports.Label)
        ' The thirty captions occupy consecutive positions 16 to 45, with lblH1 at 16 and lblH30
        ' at 45.
        Me.lblH1 = CType(Me.GrpHead.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.GrpHead.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(Me.GrpHead.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.GrpHead.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblH5 = CType(Me.GrpHead.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.GrpHead.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblH7 = CType(Me.GrpHead.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblH8 = CType(Me.GrpHead.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(Me.GrpHead.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GrpHead.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.GrpHead.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.GrpHead.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.GrpHead.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.GrpHead.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.GrpHead.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.GrpHead.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.GrpHead.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.GrpHead.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.GrpHead.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lblH20 = CType(Me.GrpHead.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(Me.GrpHead.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lblH22 = CType(Me.GrpHead.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(Me.GrpHead.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lblH24 = CType(Me.GrpHead.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lblH25 = CType(Me.GrpHead.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lblH26 = CType(Me.GrpHead.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lblH27 = CType(Me.GrpHead.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lblH28 = CType(Me.GrpHead.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lblH29 = CType(Me.GrpHead.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lblH30 = CType(Me.GrpHead.Controls(45), DataDynamics.ActiveReports.Label)
        ' The condition-slot controls do not follow their numbers. lbl4Kara comes before lbl3Kara,
        ' lbl4From before lbl3To, and lbl10Kara after lbl10To, so match each index to its control
        ' rather than to its number.
        Me.lbl1 = CType(Me.GrpHead.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GrpHead.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GrpHead.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GrpHead.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GrpHead.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GrpHead.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GrpHead.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GrpHead.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GrpHead.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GrpHead.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GrpHead.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GrpHead.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GrpHead.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GrpHead.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GrpHead.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GrpHead.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GrpHead.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GrpHead.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GrpHead.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GrpHead.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GrpHead.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GrpHead.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GrpHead.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GrpHead.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GrpHead.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GrpHead.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GrpHead.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GrpHead.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GrpHead.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GrpHead.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GrpHead.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GrpHead.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GrpHead.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GrpHead.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GrpHead.Controls(80), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GrpHead.Controls(81), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GrpHead.Controls(82), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GrpHead.Controls(83), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GrpHead.Controls(84), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GrpHead.Controls(85), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(Me.GrpHead.Controls(86), DataDynamics.ActiveReports.Line)
        ' lbl12 is at position 87 and lbl11 at 88, the reverse of their numbers.
        Me.lbl12 = CType(Me.GrpHead.Controls(87), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GrpHead.Controls(88), DataDynamics.ActiveReports.Label)
        ' The slip header provides eight labels at positions 0 to 7, and four of them feed the
        ' bookmark text in Detail_Format.
        Me.lblS_DATE = CType(Me.GrpHDENP.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblUTIME = CType(Me.GrpHDENP.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblREGNO = CType(Me.GrpHDENP.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblDENP = CType(Me.GrpHDENP.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblKUBNNM = CType(Me.GrpHDENP.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblKYAKU = CType(Me.GrpHDENP.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblTANTO = CType(Me.GrpHDENP.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblKyakuNM = CType(Me.GrpHDENP.Controls(7), DataDynamics.ActiveReports.Label)
        ' Detail provides positions 0 to 13. lblTENPO at position 6 is the control Detail_Format
        ' reads for the store part of the bookmark.
        Me.lblGYO = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblSIIRE = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblJAN = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblBUMON = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblNM = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblKOSU = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblTENPO = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblDKINS = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblUKINS = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblNEBKS = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblURKEIS = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblURKEI = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblDKEI = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblDENP_KEY = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        ' Footer indexes do not follow the control names: KAMOKUNM_8 sits at 3 and KAMOKUNM_9 at
        ' 5. Keep each index paired with the control it really points at, not with the one its
        ' name suggests.
        Me.lblSUM_T_KIN_10 = CType(Me.GrpFDENP.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_10 = CType(Me.GrpFDENP.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_9 = CType(Me.GrpFDENP.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_8 = CType(Me.GrpFDENP.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_8 = CType(Me.GrpFDENP.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_9 = CType(Me.GrpFDENP.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_7 = CType(Me.GrpFDENP.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_7 = CType(Me.GrpFDENP.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_6 = CType(Me.GrpFDENP.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_6 = CType(Me.GrpFDENP.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_5 = CType(Me.GrpFDENP.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_5 = CType(Me.GrpFDENP.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_4 = CType(Me.GrpFDENP.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_4 = CType(Me.GrpFDENP.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_3 = CType(Me.GrpFDENP.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_3 = CType(Me.GrpFDENP.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_2 = CType(Me.GrpFDENP.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_2 = CType(Me.GrpFDENP.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_D_URKEIS = CType(Me.GrpFDENP.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_D_KOSU = CType(Me.GrpFDENP.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.Label33 = CType(Me.GrpFDENP.Controls(20), DataDynamics.ActiveReports.Label)
        Me.Line = CType(Me.GrpFDENP.Controls(21), DataDynamics.ActiveReports.Line)
        ' Slot 1 is split up: its amount box is at 22 and its name box at 24, with a plain label
        ' between them at 23.
        Me.lblSUM_T_KIN_1 = CType(Me.GrpFDENP.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.Label = CType(Me.GrpFDENP.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblKAMOKUNM_1 = CType(Me.GrpFDENP.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.Line3 = CType(Me.GrpFDENP.Controls(25), DataDynamics.ActiveReports.Line)
        ' Only this store footer line is picked up from GrpFTENPO. No controls are taken from
        ' GrpHTENPO or GroupFooter1.
        Me.Line2 = CType(Me.GrpFTENPO.Controls(0), DataDynamics.ActiveReports.Line)
End Sub

    '**********************************************************************************
    '　処理概要：DataInitializeイベント
    '**********************************************************************************
    Private Sub RptMt0504_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        ' With gintIniTotalPage 1, Label6 moves to left position 9.66, and the page number and
        ' Label5 are hidden. The total page box becomes a running summary over the whole report.
        If gintIniTotalPage = 1 Then
            ' Any value of gintIniTotalPage other than 1 leaves these four controls as the layout
            ' file sets them.
            Me.Label6.Left = 9.66
            txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            txtPage.Visible = False
            Me.Label5.Visible = False
        End If

        '検索条件設定処理
        Call sub検索条件設定処理()

        'ヘッダー項目設定処理
        Call subヘッダー項目設定処理()

        ' Both footers are made visible whatever the layout file sets.
        Me.GrpFDENP.Visible = True
        Me.GrpFTENPO.Visible = True

        '非連結項目
        Me.Fields.Add("PGMID")
        ' PGMID, VER, SEQ and DATE are filled once later in this handler and keep their values for
        ' the whole report. TITLE is written again by FetchData for every record.
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")
        '連結項目
        Me.Fields.Add("DENP_KEY")
        ' Every name that FetchData writes through Me.Fields is added here. DataInitialize runs
        ' before the first FetchData, so the fields exist by the time values arrive.
        Me.Fields.Add("TENPO")
        Me.Fields.Add("TENPOCD")
        Me.Fields.Add("TENPONM")
        Me.Fields.Add("S_DATE")
        Me.Fields.Add("UTIME")
        Me.Fields.Add("REGNO")
        Me.Fields.Add("DENP")
        Me.Fields.Add("KUBNNM")
        Me.Fields.Add("KYAKU")
        Me.Fields.Add("KYAKUNM")
        Me.Fields.Add("TANTO")
        Me.Fields.Add("GYO")
        Me.Fields.Add("JAN")
        Me.Fields.Add("SIIRE")
        Me.Fields.Add("BUMON")
        Me.Fields.Add("NM")
        Me.Fields.Add("KOSU")
        Me.Fields.Add("DKINS")
        Me.Fields.Add("UKINS")
        Me.Fields.Add("NEBKS")
        Me.Fields.Add("URKEIS")
        Me.Fields.Add("URKEI")
        Me.Fields.Add("DKEI")

        ' Counters restart for this run. mintShadeCount starts at 1 in its declaration and is set
        ' to 0 here.
        mintShadeCount = 0
        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True
        ' The program id and version are copied from gstrPGMID and gstrVER as they stand now.
        ' Reassigning those globals later does not change what the report prints.
        Me.Fields("PGMID").Value = gstrPGMID
        Me.Fields("VER").Value = gstrVER
        ' "#######0" always prints at least one digit, so a sequence of 0 shows "0".
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' The current time is formatted once with literal text around the date parts. Every page
        ' shows this same value.
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' Progress maximum: the row count captured when the report was built.
        gcntFP.mcntFPintPbar(0) = mintDitailMax

    End Sub

    '**********************************************************************************
    '　処理概要：FetchDataイベント
    '　　　引数：eArgs.EOF（I) True:終わり　False：続く
    '**********************************************************************************
    Private Sub RptMt0504_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        ' These are single-element key arrays for Rows.Find on gdtbTenpo and gdtbBumon. They are
        ' local, so each FetchData call builds fresh ones.
        Dim ary(0) As Object
        Dim aryB(0) As Object
        ' row_S is reused, first for the store lookup and then for the department lookup. Each use
        ' tests it for Nothing right after its own Find.
        Dim row_S As DataRow

        ' True while rows remain. With mintDitailMax 3, rows 0, 1 and 2 are read and the fourth
        ' call ends the data.
        If mintI <= mintDitailMax - 1 Then
            ' The row index stays between 0 and mintDitailMax - 1 because of the test above. The
            ' row stored here is the one Detail_Format later uses for its totals key.
            mRow_M = gDBTableM.Rows(mintI) '商品部門マスターDBデータ行取得

            'ヘッダー
            Me.Fields("TITLE").Value = gHeaderTitle
            ' Both store fields get the same number without padding, so 12 prints "12".
            Me.Fields("TENPO").Value = Format(mRow_M("TENPO"), "####0")      '小計店舗
            Me.Fields("TENPOCD").Value = Format(mRow_M("TENPO"), "####0")    '店舗コード
            '連結項目
            Me.Fields("DENP_KEY").Value = Format(mRow_M("S_DATE"), "00000000") & _
                                        Format(mRow_M("TENPO"), "00000") & _
                                        Format(mRow_M("REGNO"), "0000") & _
                                        Format(mRow_M("KYAKU"), "0000000000000") & _
                                        Format(mRow_M("DDATE"), "00000000") & _
                                        Format(mRow_M("DENP"), "00000000") & _
                                        Format(mRow_M("KUBN"), "00")


            ' Rows.Find takes one value per primary key column, so gdtbTenpo must have a
            ' single-column primary key. Without a primary key, Find throws.
            ary(0) = CInt(mRow_M("TENPO"))
            row_S = gdtbTenpo.Rows.Find(ary)
            ' gdtbTenpo is searched once for each fetched record, not once per store. Every line
            ' of the same store repeats this lookup.
            If row_S Is Nothing Then
                'DBなし
                With gobjCommDB
                    ' When the store is missing, the text of message 87 stands in for its name. If
                    ' FncGET_MSG returns False, TENPONM is not assigned for this record.
                    If .FncGET_MSG(87, 87) = True Then
                        Me.Fields("TENPONM").Value = .mstrMsg_1 'なし（合計行になる）
                    End If
                End With
            Else
                '取得した名称をセット
                Me.Fields("TENPONM").Value = row_S.Item("NM")
            End If

            ' The mask splits an 8-digit number into groups of 4, 2 and 2, so 12345678 prints as
            ' "1234/56/78".
            Me.Fields("S_DATE").Value = Format(mRow_M("S_DATE"), "0000/00/00")
            ' UTIME holds hours, minutes and seconds as one number. Dividing by 100 and truncating
            ' drops the seconds: 143025 becomes 1430 and prints "14:30".
            Me.Fields("UTIME").Value = Format(Int(CInt(mRow_M("UTIME")) / 100), "00:00")
            ' "###0" pads nothing, so a REGNO of 7 prints "7" here, while DENP_KEY carries the
            ' same value padded as "0007".
            Me.Fields("REGNO").Value = Format(mRow_M("REGNO"), "###0")
            ' The same rule applies to the slip number: 123 prints "123" here but "00000123"
            ' inside DENP_KEY, and 0 prints "0".
            Me.Fields("DENP").Value = Format(mRow_M("DENP"), "#######0")

            ' 1 prints as sale and 2 as return; any other code prints blank.
            Select Case CInt(mRow_M("KUBN"))
                ' CInt throws on a value it cannot convert, such as DBNull, so every gDBTableM row
                ' needs a numeric KUBN to reach this choice.
                Case 1
                    Me.Fields("KUBNNM").Value = "売上"
                Case 2
                    Me.Fields("KUBNNM").Value = "返品"
                Case Else
                    ' An empty string is written here instead of skipping the assignment, so
                    ' KUBNNM is reassigned on every record whatever its code.
                    Me.Fields("KUBNNM").Value = ""
            End Select

            ' The customer code prints with no leading zeros, so 4500 shows as "4500", while
            ' DENP_KEY carries it padded to 13 digits.
            Me.Fields("KYAKU").Value = Format(mRow_M("KYAKU"), "############0")
            ' KYAKU is converted to the Long parameter. The name is blank when the customer is not
            ' found.
            Me.Fields("KYAKUNM").Value = Fnc顧客名称取得(mRow_M("KYAKU"))
            ' TANTO uses the same unpadded mask as the store number: 0 prints "0" and 27 prints
            ' "27".
            Me.Fields("TANTO").Value = Format(mRow_M("TANTO"), "####0")

            ' "##0" pads nothing, so line number 5 prints "5" and 0 prints "0".
            Me.Fields("GYO").Value = Format(mRow_M("GYO"), "##0")
            ' Up to 13 digits are shown with no leading zeros, and 0 prints "0".
            Me.Fields("JAN").Value = Format(mRow_M("JAN"), "############0")
            ' SIIRE prints unpadded with at least one digit, for example 310 as "310".
            Me.Fields("SIIRE").Value = Format(mRow_M("SIIRE"), "#####0")
            ' BUMON is set here for every line, item lines included. Department lines then set it
            ' again below to the same text.
            Me.Fields("BUMON").Value = Format(mRow_M("BUMON"), "###0")
            ' A JAN of 0 marks a department line, whose name comes from gdtbBumon. Any other JAN
            ' is an item, whose name comes from gobjSyohn.
            If CLng(mRow_M("JAN")) = 0 Then
                '部門
                Me.Fields("BUMON").Value = Format(mRow_M("BUMON"), "###0")

                ' CInt turns the key into an Integer, so a BUMON that cannot convert throws before
                ' the lookup is tried.
                aryB(0) = CInt(mRow_M("BUMON"))
                ' As with gdtbTenpo, this Find needs gdtbBumon to have a one-column primary key
                ' matching the single value in aryB.
                row_S = gdtbBumon.Rows.Find(aryB)
                If row_S Is Nothing Then
                    'DBなし
                    With gobjCommDB
                        ' This is the same fallback as for the store name. A department with no
                        ' row gets the text of message 87, and NM is left unassigned for this
                        ' record if that message cannot be read.
                        If .FncGET_MSG(87, 87) = True Then
                            Me.Fields("NM").Value = .mstrMsg_1 'なし（合計行になる）
                        End If
                    End With
                Else
                    '取得した名称をセット
                    Me.Fields("NM").Value = row_S.Item("NM")
                End If
            Else
                '商品
                Me.Fields("JAN").Value = Format(mRow_M("JAN"), "############0")

                ' ReDim without Preserve drops whatever the shared gobjSyohn held from the
                ' previous lookup. It leaves one empty element for this query.
                ReDim gobjSyohn.mudtSYOHN(0)

                ' gobjSyohn is shared outside this class. The request is written into element 0,
                ' and fnc商品_get reports its result through that same element.
                With gobjSyohn
                    ' gintIni会社 is the same company code that Fnc顧客名称取得 uses for the customer
                    ' lookup.
                    .mudtSYOHN(0).mintKAISYA = gintIni会社
                    ' Assigned without explicit conversion. Option Strict Off converts the column
                    ' values here, and a value that does not fit the target type throws.
                    .mudtSYOHN(0).mintTENPO = mRow_M("TENPO")
                    ' mlngCD receives the full JAN value, which this branch has already found to
                    ' be nonzero.
                    .mudtSYOHN(0).mlngCD = mRow_M("JAN")
                    ' Only a True result is taken as a name. On False, the message 87 fallback
                    ' below is used instead.
                    If gobjSyohn.fnc商品_get = True Then
                        '取得した名称をセット
                        Me.Fields("NM").Value = .mudtSYOHN(0).mstrNM
                    Else
                        'DBなし
                        With gobjCommDB
                            ' This is the third use of the message 87 fallback, here for an item
                            ' code that fnc商品_get could not resolve.
                            If .FncGET_MSG(87, 87) = True Then
                                Me.Fields("NM").Value = .mstrMsg_1 'なし（合計行になる）
                            End If
                        End With
                    End If
                End With
            End If

            ' "###,##0" groups thousands and always shows at least one digit. 1234567 prints
            ' "1,234,567", 0 prints "0" and -1500 prints "-1,500".
            Me.Fields("KOSU").Value = Format(mRow_M("KOSU"), "###,##0")

            ' DKINS, UKINS, NEBKS, URKEIS, URKEI and DKEI all share the thousands mask, so 980
            ' prints "980" and 12000 prints "12,000".
            Me.Fields("DKINS").Value = Format(mRow_M("DKINS"), "###,##0")
            Me.Fields("UKINS").Value = Format(mRow_M("UKINS"), "###,##0")
            Me.Fields("NEBKS").Value = Format(mRow_M("NEBKS"), "###,##0")
            Me.Fields("URKEIS").Value = Format(mRow_M("URKEIS"), "###,##0")
            Me.Fields("URKEI").Value = Format(mRow_M("URKEI"), "###,##0")
            ' Like every field set in this handler, these hold text produced by Format rather than
            ' numbers.
            Me.Fields("DKEI").Value = Format(mRow_M("DKEI"), "###,##0")

            ' The index moves on before EOF is reported, so the next call reads the following row.
            mintI = mintI + 1
            ' Progress: position 1 holds the count read so far, set against the total placed in
            ' position 0 in DataInitialize.
            gcntFP.mcntFPintPbar(1) = mintI
            ' This runs once per fetched record, after position 1 has been updated, so each call
            ' shows the new count.
            gcntFP.cntsubFP_Disp(6)

            ' False tells ActiveReports the fields now hold a record to print. True on a later
            ' call ends the data. If gDBTableM is empty, the first call already returns True and
            ' no detail line prints.
            eArgs.EOF = False
        Else
            ' mintI stays equal to mintDitailMax, so any further FetchData call also lands here
            ' and keeps reporting the end of data.
            eArgs.EOF = True
        End If
    End Sub

    ''' <summary>
    ''' Runs for each detail line. It reads mRow_M, the row last loaded in FetchData, and the label
    ''' texts already bound for that record.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The backslash splits the bookmark into two levels: the store first, then slip date,
        ' register, slip number and kind.
        Me.Detail.AddBookmark("(店舗：" & Me.lblTENPO.Text & ")" & Me.lblTENPONM.Text & _
                              "\(売上日付：" & Me.lblS_DATE.Text & ")" & _
                              "(Reg：" & Me.lblREGNO.Text & ")" & _
                              "(伝票番号：" & Me.lblDENP.Text & ")" & _
                              "(区分：" & Me.lblKUBNNM.Text & ")")

        ' mintShadeCount is 0 at the start of each slip, so the first line of every slip is White
        ' and lines alternate from there.
        If mintShadeCount Mod 2 = 0 Then
            'White
            Me.Detail.BackColor = System.Drawing.Color.White
        Else
            'WhiteSmoke
            Me.Detail.BackColor = System.Drawing.Color.WhiteSmoke
        End If

        ' Counting up after the colour choice gives a three-line slip White, WhiteSmoke, White.
        mintShadeCount = mintShadeCount + 1

        ' The array has seven elements, one for each key column of gDBTableT, in the order filled
        ' below.
        Dim aryT(6) As Object
        ' row_T stays Nothing when the slip has no totals row, and that ends this handler early.
        Dim row_T As DataRow

        'initialize
        sub入金関係項目初期化処理()

        ' Slot 0 is emptied before the lookup. A slip with no totals row, or whose DKUBN_0 is not
        ' 0, then shows a blank quantity and amount instead of an earlier slip's figures.
        lblSUM_D_KOSU.Text = ""
        lblSUM_D_URKEIS.Text = ""

        ' The order and count of these seven values must match the primary key columns of
        ' gDBTableT. Rows.Find matches by position, not by column name.
        aryT(0) = mRow_M("TENPO")
        ' These are the seven columns DENP_KEY is built from in FetchData. Here they go in as raw
        ' column values in this order, not as zero-padded text.
        aryT(1) = mRow_M("S_DATE")
        aryT(2) = mRow_M("REGNO")
        aryT(3) = mRow_M("KYAKU")
        ' DDATE is used only for keys, here and inside DENP_KEY. FetchData never prints it as a
        ' field.
        aryT(4) = mRow_M("DDATE")
        aryT(5) = mRow_M("DENP")
        aryT(6) = mRow_M("KUBN")

        ' Every detail line of a slip carries the same seven values and finds the same row. The
        ' footer boxes are therefore rewritten with identical figures on each line, and the footer
        ' shows the last ones written.
        row_T = gDBTableT.Rows.Find(aryT)

        ' No totals row for this slip: the footer stays blank.
        If row_T Is Nothing Then Exit Sub

        '【　１行目・売伝（０）　】************************************************************

        If CInt(row_T.Item("DKUBN_0")) = 0 Then

            ' Same thousands grouping as the detail amounts.
            lblSUM_D_KOSU.Text = Format(row_T.Item("KOSU_0"), "###,##0")
            ' Slot 0 prints only when DKUBN_0 equals 0, unlike slots 1 to 10, which need a code
            ' above 0.
            lblSUM_D_URKEIS.Text = Format(row_T.Item("KINGAKU_0"), "###,##0")

        End If

        '【　２行目～１１行目　】************************************************************

        If CInt(row_T.Item("DKUBN_1")) > 0 Then
            ' The column value converts implicitly to the Integer parameter of ﾃﾝﾀﾞｰ名称取得.
            Me.lblKAMOKUNM_1.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_1"))
            ' With KINGAKU_1 at 1500, this box shows "1,500". The name box next to it comes from
            ' gdtbSname, keyed by 7 and the DKUBN_1 code.
            lblSUM_T_KIN_1.Text = Format(row_T.Item("KINGAKU_1"), "###,##0")
        End If
        ' Slots 2 to 10 repeat slot 1, each reading its own DKUBN_n and KINGAKU_n columns. A code
        ' of 0 or below leaves that slot blank from the clearing step.
        If CInt(row_T.Item("DKUBN_2")) > 0 Then
            Me.lblKAMOKUNM_2.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_2"))
            lblSUM_T_KIN_2.Text = Format(row_T.Item("KINGAKU_2"), "###,##0")
        End If
        ' CInt throws on a DBNull code, so each DKUBN_n column needs a value on every totals row
        ' that is found.
        If CInt(row_T.Item("DKUBN_3")) > 0 Then
            Me.lblKAMOKUNM_3.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_3"))
            lblSUM_T_KIN_3.Text = Format(row_T.Item("KINGAKU_3"), "###,##0")
        End If
        If CInt(row_T.Item("DKUBN_4")) > 0 Then
            Me.lblKAMOKUNM_4.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_4"))
            lblSUM_T_KIN_4.Text = Format(row_T.Item("KINGAKU_4"), "###,##0")
        End If
        ' Each slot calls ﾃﾝﾀﾞｰ名称取得 on its own. A slip with all ten codes set makes ten gdtbSname
        ' lookups for every one of its detail lines.
        If CInt(row_T.Item("DKUBN_5")) > 0 Then
            Me.lblKAMOKUNM_5.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_5"))
            lblSUM_T_KIN_5.Text = Format(row_T.Item("KINGAKU_5"), "###,##0")
        End If
        If CInt(row_T.Item("DKUBN_6")) > 0 Then
            Me.lblKAMOKUNM_6.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_6"))
            lblSUM_T_KIN_6.Text = Format(row_T.Item("KINGAKU_6"), "###,##0")
        End If
        If CInt(row_T.Item("DKUBN_7")) > 0 Then
            Me.lblKAMOKUNM_7.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_7"))
            lblSUM_T_KIN_7.Text = Format(row_T.Item("KINGAKU_7"), "###,##0")
        End If
        ' Slot 8 writes to lblKAMOKUNM_8, which InitializeReport wires to footer position 3.
        If CInt(row_T.Item("DKUBN_8")) > 0 Then
            Me.lblKAMOKUNM_8.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_8"))
            lblSUM_T_KIN_8.Text = Format(row_T.Item("KINGAKU_8"), "###,##0")
        End If
        ' Slot 9 writes to lblKAMOKUNM_9, which InitializeReport wires to footer position 5.
        If CInt(row_T.Item("DKUBN_9")) > 0 Then
            Me.lblKAMOKUNM_9.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_9"))
            lblSUM_T_KIN_9.Text = Format(row_T.Item("KINGAKU_9"), "###,##0")
        End If
        ' DKUBN_0 to DKUBN_10 are read on every call that finds a totals row, so each must exist
        ' in gDBTableT. Asking a DataRow for a missing column name throws.
        If CInt(row_T.Item("DKUBN_10")) > 0 Then
            Me.lblKAMOKUNM_10.Text = ﾃﾝﾀﾞｰ名称取得(row_T.Item("DKUBN_10"))
            lblSUM_T_KIN_10.Text = Format(row_T.Item("KINGAKU_10"), "###,##0")
        End If

    End Sub

    ''' <summary>
    ''' Only entry 1 of gudt帳票ヘッダー項目Data is read. Its 30 names fill lblH1 to lblH30 in order.
    ''' </summary>
    Private Sub subヘッダー項目設定処理()

        '選択されたキー項目のヘッダー名を編集　2007/08/20
        Dim inti As Integer = 1
        ' This runs once from DataInitialize, so these captions stay fixed for every page.
        ' gudt帳票ヘッダー項目Data must have an element at index 1.
        Me.lblH1.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm1
        Me.lblH2.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm2
        Me.lblH3.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm3
        Me.lblH4.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm4
        Me.lblH5.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm5
        Me.lblH6.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm6
        Me.lblH7.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm7
        Me.lblH8.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm8
        Me.lblH9.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm9
        Me.lblH10.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm10
        Me.lblH11.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm11
        Me.lblH12.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm12
        Me.lblH13.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm13
        Me.lblH14.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm14
        Me.lblH15.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm15
        Me.lblH16.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm16
        Me.lblH17.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm17
        Me.lblH18.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm18
        Me.lblH19.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm19
        Me.lblH20.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm20
        Me.lblH21.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm21
        Me.lblH22.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm22
        Me.lblH23.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm23
        Me.lblH24.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm24
        Me.lblH25.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm25
        Me.lblH26.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm26
        Me.lblH27.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm27
        Me.lblH28.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm28
        Me.lblH29.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm29
        Me.lblH30.Text = gudt帳票ヘッダー項目Data(inti).mstrHeaderNm30

    End Sub

    ''' <summary>
    ''' Shows each search condition in use. Entries whose mintIndex is 1, 3, 5 up to 19 fill display
    ''' slots 1 to 10, with slot = (mintIndex + 1) / 2, so mintIndex 7 fills slot 4. Even values and
    ''' values above 19 show nothing. Each entry's mintKey picks the entry whose flag and name are
    ''' printed, and the gPara基本 element holding its range.
    ''' </summary>
    Private Sub sub検索条件設定処理()

        Dim LstIndex As Integer

        ' gudt項目Data must reach index 30. Entries are handled in order, so when two entries share
        ' a mintIndex, the later entry's texts overwrite the earlier one's in that slot.
        For LstIndex = 1 To 30
            ' Only the mintIndex values listed below fill a slot; every other value is passed over
            ' without effect.
            Select Case gudt項目Data(LstIndex).mintIndex
                ' Slot 1. The checks use the entry that mintKey points at, not the entry being
                ' looped over, and that entry's mintFlag must be 1 for anything to show.
                Case 1
                    '[ 1 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        ' A mintToTxtFlag of 1 adds the range end. Otherwise only the name and the
                        ' start show, and lbl1Kara and lbl1To stay as the layout set them.
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl1Kara.Visible = True
                            Me.lbl1To.Visible = True
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                ' Key 1 prints with the 8-digit date mask, key 2 with "00:00", and
                                ' any other key as the plain number converted to text.
                                Me.lbl1To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    ' The time mask prints 930 as "09:30" and 1745 as "17:45".
                                    Me.lbl1To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "00:00")
                                Else
                                    ' Option Strict Off lets the Long go straight into Text, so
                                    ' 150 becomes "150" with no grouping.
                                    Me.lbl1To.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngTo
                                End If
                            End If
                        End If
                        ' The name and the range start show for every entry that passes the
                        ' mintFlag test, whether or not the range end is shown.
                        Me.lbl1.Visible = True
                        Me.lbl1From.Visible = True
                        ' Asterisks in the stored name print as spaces.
                        Me.lbl1.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        ' The start uses the same choice of format by key as the end above: date
                        ' mask for key 1, time mask for key 2, plain number otherwise.
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            Me.lbl1From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                Me.lbl1From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "00:00")
                            Else
                                Me.lbl1From.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom

                            End If
                        End If
                    End If
                ' Slot 2 repeats the slot 1 steps on the lbl2 controls. Any change to the slot
                ' logic has to be made in each of the ten cases.
                Case 3
                    '[ 2 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl2Kara.Visible = True
                            Me.lbl2To.Visible = True
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                Me.lbl2To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    Me.lbl2To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "00:00")
                                Else
                                    Me.lbl2To.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngTo
                                End If
                            End If
                        End If
                        Me.lbl2.Visible = True
                        Me.lbl2From.Visible = True
                        Me.lbl2.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            Me.lbl2From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                Me.lbl2From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "00:00")
                            Else
                                Me.lbl2From.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom
                            End If
                        End If
                    End If
                ' Slot 3 repeats the same steps on the lbl3 controls.
                Case 5
                    '[ 3 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl3Kara.Visible = True
                            Me.lbl3To.Visible = True
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                Me.lbl3To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    Me.lbl3To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "00:00")
                                Else
                                    Me.lbl3To.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngTo
                                End If
                            End If
                        End If
                        Me.lbl3.Visible = True
                        Me.lbl3From.Visible = True
                        Me.lbl3.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            Me.lbl3From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                Me.lbl3From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "00:00")
                            Else
                                Me.lbl3From.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom
                            End If
                        End If
                    End If
                ' Slot 4 repeats the same steps on the lbl4 controls.
                Case 7
                    '[ 4 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl4Kara.Visible = True
                            Me.lbl4To.Visible = True
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                Me.lbl4To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    Me.lbl4To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "00:00")
                                Else
                                    Me.lbl4To.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngTo
                                End If
                            End If
                        End If
                        Me.lbl4.Visible = True
                        Me.lbl4From.Visible = True
                        Me.lbl4.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            Me.lbl4From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                Me.lbl4From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "00:00")
                            Else
                                Me.lbl4From.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom
                            End If
                        End If
                    End If
                ' Slot 5 repeats the same steps on the lbl5 controls.
                Case 9
                    '[ 5 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl5Kara.Visible = True
                            Me.lbl5To.Visible = True
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                Me.lbl5To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    Me.lbl5To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "00:00")
                                Else
                                    Me.lbl5To.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngTo
                                End If
                            End If
                        End If
                        Me.lbl5.Visible = True
                        Me.lbl5From.Visible = True
                        Me.lbl5.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            Me.lbl5From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                Me.lbl5From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "00:00")
                            Else
                                Me.lbl5From.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom
                            End If
                        End If
                    End If
                ' Slot 6 repeats the same steps on the lbl6 controls.
                Case 11
                    '[ 6 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl6Kara.Visible = True
                            Me.lbl6To.Visible = True
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                Me.lbl6To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    Me.lbl6To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "00:00")
                                Else
                                    Me.lbl6To.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngTo
                                End If
                            End If
                        End If
                        Me.lbl6.Visible = True
                        Me.lbl6From.Visible = True
                        Me.lbl6.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            Me.lbl6From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                Me.lbl6From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "00:00")
                            Else
                                Me.lbl6From.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom
                            End If
                        End If
                    End If
                ' Slot 7 shares the visibility, name and format choices of the other slots; only
                ' the sources of its two range values differ.
                Case 13
                    '[ 7 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl7Kara.Visible = True
                            Me.lbl7To.Visible = True
                            '***レイアウト定義体変更
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                ' Slot 7 takes its range end from gPara基本(28) whatever mintKey is.
                                ' The key still picks the name and the format.
                                Me.lbl7To.Text = Format(gPara基本(28).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    Me.lbl7To.Text = Format(gPara基本(28).lngTo, "00:00")
                                Else
                                    Me.lbl7To.Text = gPara基本(28).lngTo
                                End If
                            End If
                        End If
                        Me.lbl7.Visible = True
                        Me.lbl7From.Visible = True
                        Me.lbl7.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            ' The start of slot 7 comes from glngTenderFrom rather than from
                            ' gPara基本.
                            Me.lbl7From.Text = Format(glngTenderFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                ' glngTenderFrom goes through the same three-way choice of format
                                ' as the start values of the other slots.
                                Me.lbl7From.Text = Format(glngTenderFrom, "00:00")
                            Else
                                Me.lbl7From.Text = glngTenderFrom
                            End If
                        End If
                    End If
                ' Slot 8 goes back to the common pattern, reading both range ends from gPara基本 at
                ' mintKey.
                Case 15
                    '[ 8 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl8Kara.Visible = True
                            Me.lbl8To.Visible = True
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                Me.lbl8To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    Me.lbl8To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "00:00")
                                Else
                                    Me.lbl8To.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngTo
                                End If
                            End If
                        End If
                        Me.lbl8.Visible = True
                        Me.lbl8From.Visible = True
                        Me.lbl8.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            Me.lbl8From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                Me.lbl8From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "00:00")

                            Else
                                Me.lbl8From.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom
                            End If
                        End If
                    End If
                ' Slot 9 repeats the common pattern on the lbl9 controls.
                Case 17
                    '[ 9 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl9Kara.Visible = True
                            Me.lbl9To.Visible = True
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                Me.lbl9To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    Me.lbl9To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "00:00")
                                Else
                                    Me.lbl9To.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngTo
                                End If
                            End If
                        End If
                        Me.lbl9.Visible = True
                        Me.lbl9From.Visible = True
                        Me.lbl9.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            Me.lbl9From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                Me.lbl9From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "00:00")
                            Else
                                Me.lbl9From.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom
                            End If
                        End If
                    End If
                ' Slot 10 repeats the common pattern on the lbl10 controls. Its Kara label sits
                ' after lbl10To in the layout order.
                Case 19
                    '[ 10 ]
                    If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintFlag = 1 Then
                        If gudt項目Data(gudt項目Data(LstIndex).mintKey).mintToTxtFlag = 1 Then
                            Me.lbl10Kara.Visible = True
                            Me.lbl10To.Visible = True
                            If gudt項目Data(LstIndex).mintKey = 1 Then
                                Me.lbl10To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "0000/00/00")
                            Else
                                If gudt項目Data(LstIndex).mintKey = 2 Then
                                    Me.lbl10To.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngTo, "00:00")
                                Else
                                    Me.lbl10To.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngTo
                                End If
                            End If
                        End If
                        Me.lbl10.Visible = True
                        Me.lbl10From.Visible = True
                        Me.lbl10.Text = Replace(gudt項目Data(gudt項目Data(LstIndex).mintKey).mstrName, "*", " ")
                        If gudt項目Data(LstIndex).mintKey = 1 Then
                            Me.lbl10From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "0000/00/00")
                        Else
                            If gudt項目Data(LstIndex).mintKey = 2 Then
                                Me.lbl10From.Text = Format(gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom, "00:00")
                            Else
                                Me.lbl10From.Text = gPara基本(gudt項目Data(LstIndex).mintKey).lngFrom
                            End If
                        End If
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Empties the ten payment slots before each lookup. The slot 0 boxes are cleared separately in
    ''' Detail_Format.
    ''' </summary>
    Private Sub sub入金関係項目初期化処理()

        ' Detail_Format writes only the slots whose code is above 0. Without this clearing, a slot
        ' used by an earlier slip but not by the current one would keep that slip's name and
        ' amount.
        Me.lblKAMOKUNM_1.Text = ""
        lblSUM_T_KIN_1.Text = ""

        Me.lblKAMOKUNM_2.Text = ""
        lblSUM_T_KIN_2.Text = ""

        Me.lblKAMOKUNM_3.Text = ""
        lblSUM_T_KIN_3.Text = ""

        Me.lblKAMOKUNM_4.Text = ""
        lblSUM_T_KIN_4.Text = ""

        Me.lblKAMOKUNM_5.Text = ""
        lblSUM_T_KIN_5.Text = ""

        Me.lblKAMOKUNM_6.Text = ""
        lblSUM_T_KIN_6.Text = ""

        Me.lblKAMOKUNM_7.Text = ""
        lblSUM_T_KIN_7.Text = ""

        Me.lblKAMOKUNM_8.Text = ""
        lblSUM_T_KIN_8.Text = ""

        Me.lblKAMOKUNM_9.Text = ""
        lblSUM_T_KIN_9.Text = ""

        Me.lblKAMOKUNM_10.Text = ""
        lblSUM_T_KIN_10.Text = ""

    End Sub

    ''' <summary>
    ''' Looks up the name of a payment type in gdtbSname, with 7 as the first key part and the type
    ''' code as the second. When no row matches, it returns the text of message 87, or "" if that
    ''' message cannot be read.
    ''' </summary>
    Private Function ﾃﾝﾀﾞｰ名称取得(ByVal intDkubn As Integer) As String
        ' Two elements, to match a two-column primary key on gdtbSname.
        Dim ary(1) As Object
        Dim row_S As DataRow
        ' rtnSTR starts empty, and that empty string is returned when both the lookup and the
        ' message read fail.
        Dim rtnSTR As String = ""

        ' The first key part is fixed at 7 for every call; only the second part changes.
        ary(0) = 7
        ary(1) = intDkubn

        ' Find matches the two values by position against the primary key columns of gdtbSname, so
        ' that key needs exactly two columns in this order.
        row_S = gdtbSname.Rows.Find(ary)

        If row_S Is Nothing Then
            '該当なし
            With gobjCommDB
                If .FncGET_MSG(87, 87) = True Then
                    rtnSTR = .mstrMsg_1 '該当なし（合計行の場合、この文言となる）
                End If
            End With
        Else
            ' The NM column converts implicitly to String.
            rtnSTR = row_S.Item("NM")
        End If

        Return rtnSTR

    End Function

    ''' <summary>
    ''' Looks up a customer name through the shared gobjKmf. The company and code set here stay in
    ''' that object after return. Returns "" when fncKmf_Check is False.
    ''' </summary>
    Private Function Fnc顧客名称取得(ByVal lngCD As Long) As String

        ' strNM stays empty unless the check below returns True.
        Dim strNM As String = ""

        With gobjKmf
            ' The company and code are set on the shared object before fncKmf_Check runs, and the
            ' name is read back from that same object.
            .mintKaisya = gintIni会社
            .mlngCd = lngCD

            ' A False result returns "" with no message 87 fallback, unlike the store, department
            ' and item lookups in FetchData.
            If .fncKmf_Check = True Then
                strNM = .mstrKmf_Name
            End If

        End With

        Return strNM

    End Function

    ''' <summary>
    ''' Restarts the shading count at each slip header so every slip begins White.
    ''' </summary>
    Private Sub GrpHDENP_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpHDENP.Format
        ' The slip header formats before that slip's detail lines, so the first Detail_Format of
        ' the slip sees 0.
        mintShadeCount = 0
    End Sub


    ''' <summary>
    ''' Resets the shading count after each slip.
    ''' </summary>
    Private Sub GrpFDENP_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFDENP.Format
        ' Together with the reset in GrpHDENP_Format, this sets the count to 0 both after one slip
        ' ends and before the next begins.
        mintShadeCount = 0
    End Sub

    ''' <summary>
    ''' Resets the shading count after each store, so the next store's first slip starts White.
    ''' </summary>
    Private Sub GrpFTENPO_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFTENPO.Format
        ' The same reset also runs at every slip header and slip footer, so shading starts White
        ' wherever a new store begins.
        mintShadeCount = 0
    End Sub
End Class
