''' <summary>
''' Runs Rpt商品抽出リスト on rows set in the globals, as the start does, and reads the document's
''' text. The globals are shared, so these tests must not run in parallel.
''' </summary>
Public Class RptTests

    ' Columns: SEL, TENPO, CD, NM, BUMON, TEIKA, UDATE. Flagged: TENPO, CD, NM, BUMON, TEIKA, UDATE.
    Private Shared Sub SetJob(intJuni As Integer, ParamArray rows()() As Object)
        ' SetJob resets every global the report reads, so each test starts from the same state.
        ' Columns added by name alone hold strings, so the row values are stored as their text.
        gPrintDBTable = New DataTable
        For Each strColumn In {"SEL", "TENPO", "CD", "NM", "BUMON", "TEIKA", "UDATE"}
            gPrintDBTable.Columns.Add(strColumn)
        Next
        For Each objRow In rows
            gPrintDBTable.Rows.Add(objRow)
        Next
        ' Indices 0 to 37 exist, but only the six flagged entries matter. Their names carry
        ' asterisks that test 428 expects never to reach the printed text.
        ReDim mudt項目情報(37)
        For Each j In {2, 3, 5, 8, 30, 36}
            mudt項目情報(j).blnFlag = True
        Next
        mudt項目情報(3).strName = "*商品CD*"
        mudt項目情報(5).strName = "商品名"
        mudt項目情報(8).strName = "部門"
        mudt項目情報(30).strName = "*定価"
        mudt項目情報(36).strName = "更新日"
        gint出力順位 = intJuni
        gintIniTotalPage = 0
        gintSyohnTenpoLock = 0
        gintIni会社 = 1
        gHeaderTitle = "商品抽出一覧表"
        gstrVER = "1.0.0"
        gobjCommDB.mintPrintSEQ_999 = 42
        ' Company 1 owns stores 12 and 7. Store 99 exists only under company 2, so with gintIni会社
        ' = 1 the lookup fails for it, and its headers and bookmarks show no store name.
        gobjTenpo.mdtTENPO = New DataTable
        gobjTenpo.mdtTENPO.Columns.Add("KAISYA")
        gobjTenpo.mdtTENPO.Columns.Add("CD")
        gobjTenpo.mdtTENPO.Columns.Add("NM")
        gobjTenpo.mdtTENPO.Rows.Add(1, 12, "本店")
        gobjTenpo.mdtTENPO.Rows.Add(1, 7, "駅前店")
        gobjTenpo.mdtTENPO.Rows.Add(2, 99, "他社の店")
        ' A fresh cntFP per job means the progress values read at 510 come only from this run.
        gcntFP = New cntFP
    End Sub

    Private Shared Function Row(blnSel As Boolean, intTenpo As Integer, lngCD As Long, strNM As String) As Object()
        ' Each row fixes BUMON 3, TEIKA 1234567 and UDATE. Test 429 expects them printed as 3,
        ' 1,234,567 and the date with slashes.
        Return {blnSel, intTenpo, lngCD, strNM, 3, 1234567, 20261216}
    End Function

    Private Shared Function Print() As DataDynamics.ActiveReports.Document
        Dim rpt As New Rpt商品抽出リスト
        rpt.Run()
        Return rpt.Document
    End Function

    <Fact>
    Public Sub PrintsFlaggedColumnsOfSelectedRowsOnly()
        ' Order 1 is used. The second row has SEL False, so its name must be absent from the whole
        ' document.
        SetJob(1, Row(True, 12, 345, "おにぎり"), Row(False, 12, 346, "麦茶"))
        Dim strText = Print().ToString

        Assert.Contains("商品抽出一覧表", strText)
        Assert.Contains("印字日時 : ", strText)
        Assert.Contains("PGM-ID 抽出一覧 Ver 1.0.0 SEQ 42", strText)
        Assert.Contains("商品CD 商品名 部門", strText)
        Assert.Contains("定価", strText)
        Assert.DoesNotContain("*", strText)
        Assert.Matches("Detail\tGainsboro\t345 +おにぎり +3 +1,234,567 +2026/12/16\n", strText)
        Assert.DoesNotContain("麦茶", strText)
    End Sub

    <Fact>
    Public Sub MainPrintsTheJobFileToText()
        Dim strJob = Path.GetTempFileName, strOut = Path.GetTempFileName
        ' DataSet.ReadXml turns each element name into a table and its attributes into columns, so
        ' the SETTING row, six ITEM rows, TENPOMST and PRINT stand in for the globals.
        File.WriteAllText(strJob, "<JOB><SETTING JUNI='0' TOTALPAGE='0' TENPOLOCK='0' KAISYA='1' TITLE='抽出表' VER='2.0' SEQ='7' />" &
            "<ITEM NAME='選択' FLAG='false' /><ITEM NAME='行' FLAG='false' /><ITEM NAME='店舗' FLAG='true' /><ITEM NAME='*商品CD' FLAG='true' />" &
            "<ITEM NAME='SCD' FLAG='false' /><ITEM NAME='商品名' FLAG='true' /><TENPOMST KAISYA='1' CD='12' NM='本店' />" &
            "<PRINT SEL='true' TENPO='12' CD='345' NM='おにぎり' /><PRINT SEL='true' TENPO='7' CD='346' NM='麦茶' /></JOB>")

        modCommon.Main({strJob, strOut})

        Dim strText = File.ReadAllText(strOut)
        ' A bookmark holds the page number, a tab, the store padded to five digits with its name,
        ' then the product. Store 7 is absent from TENPOMST, so nothing follows its code.
        Assert.Contains("1" & vbTab & "(店舗 : 00012)本店\(商品 : 345)おにぎり", strText)
        Assert.Contains("2" & vbTab & "(店舗 : 00007)\(商品 : 346)麦茶", strText)
        ' With JUNI 0, the change of store starts page 2, and its header reads 2 - 1: the report
        ' page, then the page within the store.
        Assert.Matches("Page 2\nPageHeader\t\t +抽出表 .* SEQ 7 2 - 1 頁 店舗 7 商品CD 商品名\nDetail\tGainsboro\t346 +麦茶\n$", strText)
    End Sub

    <Fact>
    Public Sub StoreOrderPrintsAPagePerStoreUnderItsHeader()
        ' Three stores give three pages. The first page is one header line plus two detail lines.
        SetJob(0, Row(True, 12, 345, "おにぎり"), Row(True, 12, 346, "麦茶"), Row(True, 7, 347, "牛乳"), Row(True, 99, 348, "電池"))
        Dim doc = Print()

        Assert.Equal(3, doc.Pages.Count)
        Assert.Contains(" 店舗 12 本店 商品CD", doc.Pages(0)(0))
        Assert.Equal(3, doc.Pages(0).Count)
        Assert.Contains(" 店舗 7 駅前店 商品CD", doc.Pages(1)(0))
        Assert.Contains(" 店舗 99 商品CD", doc.Pages(2)(0))
        Assert.Equal({"1" & vbTab & "(店舗 : 00012)本店\(商品 : 345)おにぎり", "1" & vbTab & "(店舗 : 00012)本店\(商品 : 346)麦茶",
                      "2" & vbTab & "(店舗 : 00007)駅前店\(商品 : 347)牛乳", "3" & vbTab & "(店舗 : 00099)\(商品 : 348)電池"}, doc.Bookmarks)

        ' With the lock set, pages still break per store. The header drops the store, and the
        ' bookmark's store code becomes 00000.
        gintSyohnTenpoLock = 1
        doc = Print()

        Assert.Equal(3, doc.Pages.Count)
        Assert.DoesNotContain("店舗", doc.Pages(1)(0))
        Assert.Equal("2" & vbTab & "(店舗 : 00000)\(商品 : 347)牛乳", doc.Bookmarks(2))
    End Sub

    <Fact>
    Public Sub ProductAndDepartmentOrdersNeitherGroupNorShowTheStore()
        ' Product order (1) and, below, department order (2) keep both stores on one page.
        SetJob(1, Row(True, 12, 345, "おにぎり"), Row(True, 7, 347, "牛乳"))
        Dim doc = Print()

        Assert.Equal(1, doc.Pages.Count)
        Assert.DoesNotContain("店舗", doc.Pages(0)(0))
        Assert.Equal({"1" & vbTab & "(商品 : 345)おにぎり", "1" & vbTab & "(商品 : 347)牛乳"}, doc.Bookmarks)

        gint出力順位 = 2
        doc = Print()

        Assert.Equal(1, doc.Pages.Count)
        Assert.Equal("1" & vbTab & "(部門 : 00003)\(商品 : 347)牛乳", doc.Bookmarks(1))
    End Sub

    <Fact>
    Public Sub PageNumbersCountTheReportAndTheStoreOrTheReportOnly()
        ' Thirty rows of store 12 and one of store 7 give pages of 25, 7 and 2 lines. The first
        ' two pages hold 24 and 6 details under their headers.
        Dim rows = Enumerable.Range(1, 30).Select(Function(k) Row(True, 12, k, "品" & k)).ToList
        rows.Add(Row(True, 7, 99, "牛乳"))
        SetJob(0, rows.ToArray)
        Dim doc = Print()

        Assert.Equal({25, 7, 2}, doc.Pages.Select(Function(p) p.Count))
        Assert.Contains(" SEQ 42 1 - 1 頁 店舗 12 ", doc.Pages(0)(0))
        Assert.Contains(" SEQ 42 2 - 2 頁 店舗 12 ", doc.Pages(1)(0))
        Assert.Contains(" SEQ 42 3 - 1 頁 店舗 7 ", doc.Pages(2)(0))

        ' With TOTALPAGE 1, only the report page number is printed.
        gintIniTotalPage = 1
        doc = Print()

        Assert.Contains(" SEQ 42 2 頁 店舗 12 ", doc.Pages(1)(0))
        Assert.Contains(" SEQ 42 3 頁 店舗 7 ", doc.Pages(2)(0))
    End Sub

    <Fact>
    Public Sub ProgressEndsAtTheLastRowIndex()
        ' The maximum is the last row index, 2, even though that row is unselected, and the value
        ' reaches it.
        SetJob(1, Row(True, 12, 345, "おにぎり"), Row(True, 12, 346, "麦茶"), Row(False, 12, 347, "牛乳"))
        Print()

        Dim pbr = gcntFP.Controls.OfType(Of ProgressBar).Single
        Assert.Equal(0, pbr.Minimum)
        Assert.Equal(2, pbr.Maximum)
        Assert.Equal(2, pbr.Value)
    End Sub

    <Fact>
    Public Sub RowsAlternateGreyFromTheFirstRowOfEachPage()
        ' Only printed rows alternate. Rows 345, 347 and 348 come out grey, plain, grey, and store
        ' 7's first row on page 2 is grey again.
        SetJob(0, Row(True, 12, 345, "おにぎり"), Row(False, 12, 346, "麦茶"), Row(True, 12, 347, "牛乳"),
               Row(True, 12, 348, "電池"), Row(True, 7, 349, "パン"))
        Dim doc = Print()

        Assert.Equal({"Gainsboro", "", "Gainsboro"}, doc.Pages(0).Skip(1).Select(Function(l) l.Split(CChar(vbTab))(1)))
        Assert.Equal("Gainsboro", doc.Pages(1)(1).Split(CChar(vbTab))(1))
    End Sub
End Class
