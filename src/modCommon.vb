''' <summary>
''' The program's globals, read by Rpt商品抽出リスト, and its start.
''' </summary>
Public Module modCommon

    ''' <summary>One output column: its header name and whether it is printed.</summary>
    Public Structure typ項目情報
        Public strName As String
        Public blnFlag As Boolean
    End Structure

    Public gPrintDBTable As DataTable
    Public mudt項目情報() As typ項目情報
    Public gint出力順位 As Integer
    Public gintIniTotalPage As Integer
    Public gintSyohnTenpoLock As Integer
    Public gintIni会社 As Integer
    Public gstrVER As String
    Public gHeaderTitle As String
    Public gobjCommDB As New clsCommDB
    Public gobjTenpo As New clsTenpo
    Public gcntFP As cntFP

    ''' <summary>
    ''' Frm.exe JOB.xml OUT.txt: the job file stands in for the screen and the ini file that set the
    ''' globals in the full program. Prints the rows with progress shown and writes the document as
    ''' text.
    ''' </summary>
    Public Sub Main(args() As String)
        Dim dsJob As New DataSet
        dsJob.ReadXml(args(0))
        gPrintDBTable = dsJob.Tables("PRINT")
        Dim dtItem = dsJob.Tables("ITEM")
        ReDim mudt項目情報(dtItem.Rows.Count - 1)
        For j = 0 To dtItem.Rows.Count - 1
            mudt項目情報(j).strName = CStr(dtItem.Rows(j)!NAME)
            mudt項目情報(j).blnFlag = CBool(dtItem.Rows(j)!FLAG)
        Next
        With dsJob.Tables("SETTING").Rows(0)
            gint出力順位 = CInt(!JUNI)
            gintIniTotalPage = CInt(!TOTALPAGE)
            gintSyohnTenpoLock = CInt(!TENPOLOCK)
            gintIni会社 = CInt(!KAISYA)
            gHeaderTitle = CStr(!TITLE)
            gstrVER = CStr(!VER)
            gobjCommDB.mintPrintSEQ_999 = CInt(!SEQ)
        End With
        gobjTenpo.mdtTENPO = dsJob.Tables("TENPOMST")

        Dim frmFP As New Form With {.Text = gHeaderTitle, .ClientSize = New Size(300, 60)}
        gcntFP = New cntFP With {.Dock = DockStyle.Fill}
        frmFP.Controls.Add(gcntFP)
        frmFP.Show()
        Dim rpt As New Rpt商品抽出リスト
        rpt.Run()
        rpt.Document.Export(args(1))
        frmFP.Close()
    End Sub
End Module
