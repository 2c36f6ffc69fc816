Imports System.Data
Imports Registers.Setting

' DB keeps every table in Shared fields, so no two tests may load databases at the same time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The goods master and the receipt files of a new install (made from the shipped schema scripts),
''' through the DB code the jobs use, read back after the files are opened again.
''' </summary>
Public Class DbFilesTest
    Implements IDisposable

    Private ReadOnly workingFolder As String = Environment.CurrentDirectory
    Private run As String

    Public Sub Dispose() Implements IDisposable.Dispose
        Leave(run, workingFolder)
    End Sub

    ''' <summary>A run folder of its own: bin (the working folder) beside data\db.</summary>
    Private Sub NewRunFolder()
        run = Path.Combine(Path.GetTempPath(), "run" & Guid.NewGuid().ToString("N"))
        LayOut(run)
    End Sub

    <Fact>
    Public Sub GoodsSavedInTheMasterReadsBackAfterReopeningAndKeepsItsBarcode()
        NewRunFolder()
        Dim goods As String = ".\..\data\db\goods.mdb"
        Assert.Equal(0, DB.OpenGoodsMaster(goods))
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(4901234567894, "生ビール", "ナマビール", 218, 5000, 210, 4800, 0, 0, 4901234567894, 0, 0, 3, 1, 1, 0, 0, 350, 24, 5.5, 150, 0, 3600, 0, 1, 10, 20, "S-1", "", 0, 0, 0, clash))

        Assert.Equal(0, DB.OpenGoodsMaster(goods))
        Dim row As DataRow = Nothing
        Assert.Equal(0, DB.GetGoodsInfo("4901234567894", False, row))
        Assert.Equal("生ビール", row("GoodsName"))

        ' Another product with the same barcode is refused and named.
        Assert.Equal(11, DB.AddGoodsInfo(4901234567900, "黒ビール", "", 230, 0, 0, 0, 0, 0, 4901234567894, 0, 0, 3, 1, 1, 0, 0, 350, 24, 5.5, 150, 0, 3600, 0, 1, 10, 20, "", "", 0, 0, 0, clash))
        Assert.Equal(4901234567894, clash)
    End Sub

    <Fact>
    Public Sub SetPartsSavedFromAPartsSetListKeepTheSetsOtherParts()
        NewRunFolder()
        Assert.Equal(0, DB.OpenGoodsMaster(".\..\data\db\goods.mdb"))
        ' The set screen stores a set under store 0; the goods screen reads it under the register's store.
        Assert.Equal(0, DB.PutGoodsSet(0, 9001, {1001, 1002}, {1, 2}))
        ' A part's set list adds the set for a new part, and saves it again for a part already in it.
        Assert.Equal(0, DB.PutGoodsSet2(0, 1003, {9001}, {3}, {1}))
        Assert.Equal(0, DB.PutGoodsSet2(0, 1002, {9001}, {2}, {1}))
        Dim parts As Double() = Nothing, amounts As Integer() = Nothing
        Assert.Equal(0, DB.GetPartsGoodsBySetGoodsCode(1, 9001, parts, amounts))
        Assert.Equal({1001.0, 1002.0, 1003.0}, parts)
        Assert.Equal({1, 2, 3}, amounts)
    End Sub

    <Fact>
    Public Sub ReceiptSavedAndClosedMovesToTheReceiptFile()
        NewRunFolder()
        Assert.Equal(0, DB.reopenDB())
        Dim section As DataRow = Nothing
        Assert.Equal(0, DB.GetSectionInfoNewDR(section))
        section("SectionCode") = 3
        section("SectionName") = "ビール"
        Assert.Equal(0, DB.PutSectionInfo({section}))
        Dim code As Double = 1
        Dim header As String() = {"0", "0", "0", "店員", "436", "1000", "564", "0", "0", "100", "0", "0", "32"}
        Dim item As String() = {"4901234567894", "生ビール", "218", "2", "0", "0", "0", "436", "3", "ビール", "", "0", "0", "218", "150", "", "1", "218", "0", "0", "0", "0", "2", "", "", "32", "350", "24", ""}
        Assert.Equal(0, DB.PutReceiptSlip(False, 1, 2, code, Now, header, {item}, Nothing, False))
        Assert.Equal(1.0, code)
        ' The next receipt takes the code after the highest one not yet closed.
        code = 1
        Assert.Equal(0, DB.PutReceiptSlip(False, 1, 2, code, Now, header, {item}, Nothing, False))
        Assert.Equal(2.0, code)

        ' The daily close totals the unchecked receipts and moves them to receipt.mdb.
        Dim n(22) As Integer, nonTax As Double, s1() As Double = Nothing, s2() As Double = Nothing, s3() As Double = Nothing
        Assert.Equal(0, DB.SetReceiptSlip("", 1, Now, 1, n(0), n(1), n(2), n(3), n(4), n(5), n(6), n(7), n(8), n(9), n(10), n(11), n(12), n(13), n(14), n(15), n(16), n(17), n(18), n(19), n(20), nonTax, s1, s2, s3))
        Assert.Equal(872, n(0))
        Assert.Equal(4, n(2))
        ' Both receipts took 100 yen in gift cards.
        Assert.Equal({200, 2}, {n(11), n(12)})
        ' Tax setting 2 (tax included) is totalled under its section.
        Assert.Equal(872.0, s3(0))

        Assert.Equal(0, DB.reopenDB())
        n(0) = 0
        Assert.Equal(0, DB.SetReceiptSlip("", 3, Now, 0, n(0), n(1), n(2), n(3), n(4), n(5), n(6), n(7), n(8), n(9), n(10), n(11), n(12), n(13), n(14), n(15), n(16), n(17), n(18), n(19), n(20), nonTax, s1, s2, s3))
        Assert.Equal(872, n(0))
        ' The day is closed already: nothing moves and nothing is totalled.
        n(0) = 0
        Assert.Equal(2, DB.SetReceiptSlip("", 1, Now, 1, n(0), n(1), n(2), n(3), n(4), n(5), n(6), n(7), n(8), n(9), n(10), n(11), n(12), n(13), n(14), n(15), n(16), n(17), n(18), n(19), n(20), nonTax, s1, s2, s3))
        Assert.Equal(0, n(0))
    End Sub

End Class
