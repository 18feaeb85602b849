' Stand-in for Autodesk Inventor's Apprentice Server and its PDF printer (a CAD host and a device
' that can't be had here), with only the members that PublishToolBatch calls.
' A drawing file is text: one line a sheet, naming its orientation (Landscape, Portrait or Default).
' Settings, as environment variables:
'   INVENTOR_DESIGN_DATA  the active project's design-data folder
'   PDF_PRINTER_FOLDER    the folder the PDF printer writes into

Public Class ApprenticeServerComponent

    Public ReadOnly Property DesignProjectManager As New DesignProjectManager

    ''' <summary>Opens a drawing; a missing file throws FileNotFoundException.</summary>
    Public Function Open(ByVal FullFileName As String) As ApprenticeServerDrawingDocument
        Return New ApprenticeServerDrawingDocument(FullFileName)
    End Function

End Class

Public Class DesignProjectManager
    Public ReadOnly Property ActiveDesignProject As New DesignProject
End Class

Public Class DesignProject

    ''' <summary>The design-data folder named by INVENTOR_DESIGN_DATA, ending in a separator.</summary>
    Public ReadOnly Property DesignDataPath As String
        Get
            Dim folder As String = Setting("INVENTOR_DESIGN_DATA")
            If folder.EndsWith("\") OrElse folder.EndsWith("/") Then Return folder
            Return folder & Path.DirectorySeparatorChar
        End Get
    End Property

    Friend Shared Function Setting(ByVal name As String) As String
        Dim value As String = Environment.GetEnvironmentVariable(name)
        If String.IsNullOrEmpty(value) Then Throw New InvalidOperationException("Set the environment variable " & name & ".")
        Return value
    End Function

End Class

Public Class ApprenticeServerDrawingDocument

    Friend ReadOnly FullFileName As String
    Public ReadOnly Property Sheets As New Sheets
    Public ReadOnly Property PrintManager As ApprenticeDrawingPrintManager

    Friend Sub New(ByVal fileName As String)
        FullFileName = fileName
        For Each line As String In File.ReadAllLines(fileName)
            Sheets.List.Add(New Sheet With {.Orientation = [Enum].Parse(GetType(PageOrientationTypeEnum), "k" & line.Trim() & "PageOrientation", True)})
        Next
        PrintManager = New ApprenticeDrawingPrintManager(Me)
    End Sub

    Public Sub Close()
    End Sub

End Class

''' <summary>The sheets of a drawing, numbered from 1.</summary>
Public Class Sheets

    Friend ReadOnly List As New List(Of Sheet)

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Sheet
        Get
            Return List(Index - 1)
        End Get
    End Property

End Class

Public Class Sheet
    Public Property Orientation As PageOrientationTypeEnum
End Class

''' <summary>Prints to the PDF printer: each SubmitPrint writes the sheet range as one PDF file.</summary>
Public Class ApprenticeDrawingPrintManager

    Private ReadOnly mDocument As ApprenticeServerDrawingDocument
    Private mFromSheet As Integer = 1
    Private mToSheet As Integer = 1

    Public Property Printer As String
    Public Property ScaleMode As PrintScaleModeEnum
    Public Property Orientation As PrintOrientationEnum
    Public Property PrintRange As PrintRangeEnum

    Friend Sub New(ByVal document As ApprenticeServerDrawingDocument)
        mDocument = document
    End Sub

    Public Sub SetSheetRange(ByVal FromSheet As Integer, ByVal ToSheet As Integer)
        mFromSheet = FromSheet
        mToSheet = ToSheet
    End Sub

    ''' <summary>
    ''' Writes one page a sheet of the range into PDF_PRINTER_FOLDER, named after the drawing:
    ''' "name.pdf" for a drawing of one sheet, "name_0.pdf", "name_1.pdf" … by first sheet for more.
    ''' </summary>
    Public Sub SubmitPrint()
        Dim name As String = Path.GetFileNameWithoutExtension(mDocument.FullFileName)
        If mDocument.Sheets.Count > 1 Then name &= "_" & (mFromSheet - 1)
        Dim size As Rectangle = If(Orientation = PrintOrientationEnum.kLandscapeOrientation, PageSize.A4.Rotate(), PageSize.A4)
        Using output As New FileStream(Path.Combine(DesignProject.Setting("PDF_PRINTER_FOLDER"), name & ".pdf"), FileMode.Create)
            Dim doc As New Document(size)
            PdfWriter.GetInstance(doc, output)
            doc.Open()
            For sheet As Integer = mFromSheet To mToSheet
                If sheet > mFromSheet Then doc.NewPage()
                doc.Add(New Paragraph(Path.GetFileNameWithoutExtension(mDocument.FullFileName) & ", sheet " & sheet))
            Next
            doc.Close()
        End Using
    End Sub

End Class

Public Enum PrintScaleModeEnum
    kPrintBestFitScale
End Enum

Public Enum PrintRangeEnum
    kPrintSheetRange
End Enum

Public Enum PageOrientationTypeEnum
    kDefaultPageOrientation
    kLandscapePageOrientation
    kPortraitPageOrientation
End Enum

Public Enum PrintOrientationEnum
    kDefaultOrientation
    kLandscapeOrientation
    kPortraitOrientation
End Enum
