' Formats one row of a DevExpress rich-edit table and fills its cells with text, with one function
' each for the login row (two cells), the data provider row (three cells) and the ARCInquire row
' (two cells). Each function works on the row at lRowIndex of a table the caller has already
' created in varDoc. For each cell in turn it fixes the width, sets the colour and borders, then
' inserts that cell's text. The caller controls only the first cell's colour and top and bottom
' borders, so it can join or split groups of rows. The same document is returned so calls can be
' chained.
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Drawing

Module DocumentFormatting

#Region "Procedure Decleration"
#Region "Login Row"
    ''' <summary>
    ''' The row must already have at least two cells and lRowIndex must be a valid row, or the Cells
    ''' or Rows lookup fails. The fixed widths are 50 and 420, a total of 470.
    ''' </summary>
    Public Function funCreateLoginRow(ByVal varDoc As Document _
                                       , varTable As Table _
                                       , ByVal lRowIndex As Integer _
                                       , ByVal varCell0 As String _
                                       , ByVal varCell1 As String _
                                       , ByVal varColLeft As Color _
                                       , ByVal varColRight As Color _
                                       , ByVal varBorderTop As TableBorderLineStyle _
                                       , ByVal varBorderBottom As TableBorderLineStyle) As Document

        'Apply the format to Login Name Row
        With varTable.Rows(lRowIndex)
            .Cells(0).PreferredWidthType = WidthType.Fixed
            .Cells(0).PreferredWidth = 50
            .Cells(0).BackgroundColor = varColLeft
            ' Only the left cell takes the caller's top and bottom styles. The right cell always
            ' keeps single borders on all four sides.
            .Cells(0).Borders.Top.LineStyle = varBorderTop
            .Cells(0).Borders.Bottom.LineStyle = varBorderBottom
            .Cells(0).Borders.Left.LineStyle = TableBorderLineStyle.Single
            .Cells(0).Borders.Right.LineStyle = TableBorderLineStyle.Single

            ' The text goes in at the start of the cell, before anything already in it, so calling
            ' this twice on one row puts the newer text first.
            varDoc.InsertText(.Cells(0).Range.Start, varCell0)

            .Cells(1).PreferredWidthType = WidthType.Fixed 'Auto/Fixed/
            .Cells(1).PreferredWidth = 420
            .Cells(1).BackgroundColor = varColRight
            .Cells(1).Borders.Top.LineStyle = TableBorderLineStyle.Single
            .Cells(1).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
            .Cells(1).Borders.Left.LineStyle = TableBorderLineStyle.Single
            .Cells(1).Borders.Right.LineStyle = TableBorderLineStyle.Single

            ' Cell 1's Range.Start is read only after cell 0's text has gone in, so the position
            ' reflects that earlier insertion.
            varDoc.InsertText(.Cells(1).Range.Start, varCell1)

        End With

        Return varDoc

    End Function
#End Region

#Region "Data Provider"
    ''' <summary>
    ''' Needs a row with at least three cells. All three are 150 wide, a total of 450. Cells 1 and 2
    ''' both use varColRight.
    ''' </summary>
    Public Function funCreateDPRow(ByVal varDoc As Document _
                                       , varTable As Table _
                                       , ByVal lRowIndex As Integer _
                                       , ByVal varCell0 As String _
                                       , ByVal varCell1 As String _
                                       , ByVal varCell2 As String _
                                       , ByVal varColLeft As Color _
                                       , ByVal varColRight As Color _
                                       , ByVal varBorderTop As TableBorderLineStyle _
                                       , ByVal varBorderBottom As TableBorderLineStyle) As Document


        'Apply the format to Data provider
        With varTable.Rows(lRowIndex)
            .Cells(0).PreferredWidthType = WidthType.Fixed
            .Cells(0).PreferredWidth = 150
            .Cells(0).BackgroundColor = varColLeft
            .Cells(0).Borders.Top.LineStyle = varBorderTop
            .Cells(0).Borders.Bottom.LineStyle = varBorderBottom
            .Cells(0).Borders.Left.LineStyle = TableBorderLineStyle.Single
            .Cells(0).Borders.Right.LineStyle = TableBorderLineStyle.Single

            ' Each cell is filled right after it is formatted, and each later cell's start is read
            ' after the earlier text is in place.
            varDoc.InsertText(.Cells(0).Range.Start, varCell0)

            .Cells(1).PreferredWidthType = WidthType.Fixed 'Auto/Fixed/
            .Cells(1).PreferredWidth = 150
            .Cells(1).BackgroundColor = varColRight
            .Cells(1).Borders.Top.LineStyle = TableBorderLineStyle.Single
            .Cells(1).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
            .Cells(1).Borders.Left.LineStyle = TableBorderLineStyle.Single
            .Cells(1).Borders.Right.LineStyle = TableBorderLineStyle.Single

            varDoc.InsertText(.Cells(1).Range.Start, varCell1)

            .Cells(2).PreferredWidthType = WidthType.Fixed 'Auto/Fixed/
            .Cells(2).PreferredWidth = 150
            .Cells(2).BackgroundColor = varColRight
            .Cells(2).Borders.Top.LineStyle = TableBorderLineStyle.Single
            .Cells(2).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
            .Cells(2).Borders.Left.LineStyle = TableBorderLineStyle.Single
            .Cells(2).Borders.Right.LineStyle = TableBorderLineStyle.Single

            varDoc.InsertText(.Cells(2).Range.Start, varCell2)

        End With

        Return varDoc

    End Function
#End Region

#Region "ARCInquire Column"
    ''' <summary>
    ''' Needs a row with at least two cells. The widths are 200 and 250, a total of 450, which
    ''' matches the data provider row.
    ''' </summary>
    Public Function funCreateArcRow(ByVal varDoc As Document _
                                       , varTable As Table _
                                       , ByVal lRowIndex As Integer _
                                       , ByVal varCell0 As String _
                                       , ByVal varCell1 As String _
                                       , ByVal varColLeft As Color _
                                       , ByVal varColRight As Color _
                                       , ByVal varBorderTop As TableBorderLineStyle _
                                       , ByVal varBorderBottom As TableBorderLineStyle) As Document

        'Apply the format to ARCInquire Row
        With varTable.Rows(lRowIndex)
            .Cells(0).PreferredWidthType = WidthType.Fixed
            .Cells(0).PreferredWidth = 200
            .Cells(0).BackgroundColor = varColLeft
            .Cells(0).Borders.Top.LineStyle = varBorderTop
            .Cells(0).Borders.Bottom.LineStyle = varBorderBottom
            .Cells(0).Borders.Left.LineStyle = TableBorderLineStyle.Single
            .Cells(0).Borders.Right.LineStyle = TableBorderLineStyle.Single

            varDoc.InsertText(.Cells(0).Range.Start, varCell0)

            .Cells(1).PreferredWidthType = WidthType.Fixed 'Auto/Fixed/
            .Cells(1).PreferredWidth = 250
            .Cells(1).BackgroundColor = varColRight
            .Cells(1).Borders.Top.LineStyle = TableBorderLineStyle.Single
            .Cells(1).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
            .Cells(1).Borders.Left.LineStyle = TableBorderLineStyle.Single
            .Cells(1).Borders.Right.LineStyle = TableBorderLineStyle.Single

            ' As in the other rows, this position is read after cell 0 has been filled.
            varDoc.InsertText(.Cells(1).Range.Start, varCell1)

        End With

        Return varDoc

    End Function
#End Region
#End Region

End Module
