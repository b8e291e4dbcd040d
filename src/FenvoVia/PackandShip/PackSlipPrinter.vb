' Exports a pack slip report to a PDF in a per-day folder and then sends the same report to the
' default printer. The constructor and the instance Run work as a pair: the constructor picks the
' folder, and Run exports and prints there. The shared Run does both steps itself. It tries the
' central folder first, falls back to a folder under CompanyRoot, and reports the chosen file
' name, path and fallback flag through ByRef arguments. Both Run methods do nothing when DebugMode
' is set.
Imports System.IO
Imports RenleTro
Imports RenleTro.GalaxyTrack.WebRef.FenvoVia.BR_Hub
Imports RenleTro.GS1
Imports RenleTro.Logger

Namespace FenvoVia.PackandShip
    Public Class PackSlipPrinter
        Implements IDisposable

#Region "Constants"
        Private Const PACK_SLIPS_DIR As String = "PackSlips"
        Private Const DATE_FORMAT As String = "yyyy-MM-dd"
        Private Const CENTRAL_CORPORATE_DIR As String = "K:\RenleTro"
        Private Const FINANCE_QC_DIR As String = "\\fileserver.example\Company\RenleTro"
        Private Shared ReadOnly PACK_SLIPS_PATH_CCD As String = Path.Combine(CENTRAL_CORPORATE_DIR, PACK_SLIPS_DIR)
        ''' <summary>
        ''' Fallback root, used only by the shared Run when the central folder cannot be checked or
        ''' created.
        ''' </summary>
        Private Shared ReadOnly PACK_SLIPS_PATH_CRH As String = Path.Combine(CompanyRoot, PACK_SLIPS_DIR)
#End Region

        ''' <summary>
        ''' Shared by every instance and by the shared Run. Each constructor call or shared Run
        ''' replaces it, so an instance's Run writes to whichever folder was set last.
        ''' </summary>
        Private Shared mReportFolder As String

        Protected mXRReport As rptPackSlip

        Sub New(ByVal Report As rptPackSlip)
            mXRReport = Report
            ' The subfolder is today's date in yyyy-MM-dd form. Creation here is unguarded, so a
            ' failure surfaces to the caller of New.
            mReportFolder = Path.Combine(PACK_SLIPS_PATH_CCD, DateAndTime.Now.ToString(DATE_FORMAT))
            If Not Directory.Exists(mReportFolder) Then
                Directory.CreateDirectory(mReportFolder)
            End If
        End Sub

        Sub Run(Optional ByVal Preview As Boolean = False)
            If DebugMode Then Exit Sub
            If mXRReport Is Nothing Then Return

            ' The order number plus a timestamp to the second forms the name, so two exports of
            ' one order within the same second share a path.
            Dim FilePath As String = Path.Combine(mReportFolder, $"{mXRReport.parOrderNumber.Value}_PackSlips_{DateTime.Now:yyyy-MM-dd_HHmmss}.pdf")
            Try
                With mXRReport.ExportOptions.Pdf
                    .Compressed = True
                    .ImageQuality = DevExpress.XtraPrinting.PdfJpegImageQuality.Low
                    .NeverEmbeddedFonts = "Courier New"
                    .DocumentOptions.Application = "FenvoVia Pack and Package"
                    .DocumentOptions.Author = "FenvoVia Pack and Ship"
                    .DocumentOptions.Keywords = "Pack Slip " & mXRReport.parOrderNumber.Value.ToString
                    .DocumentOptions.Subject = ""
                    .DocumentOptions.Title = ""
                    mXRReport.ExportToPdf(FilePath)
                End With

            Catch ex As Exception
                ' An export failure is only logged, and printing below still happens.
                AppLogger.LogMsg(LogLevel.ERROR, "Failed to export Pack Slip as PDF:", ex.ToString)
            End Try

            Dim PrintTool As New DevExpress.XtraReports.UI.ReportPrintTool(mXRReport)
            PrintTool.Print()

        End Sub

        ''' <summary>
        ''' When DebugMode is set or Report is Nothing, the ByRef outputs are left untouched.
        ''' Otherwise FileName and ReportFullPath describe the intended PDF, and LocalCopy tells
        ''' whether the fallback folder was used.
        ''' </summary>
        Friend Shared Sub Run(Report As rptPackSlip, ByRef FileName As String, ByRef ReportFullPath As String, ByRef LocalCopy As Boolean)
            If DebugMode Then Exit Sub

            If Report Is Nothing Then
                Return
            End If

            Try
                mReportFolder = Path.Combine(PACK_SLIPS_PATH_CCD, DateAndTime.Now.ToString(DATE_FORMAT))
                If Not Directory.Exists(mReportFolder) Then
                    Directory.CreateDirectory(mReportFolder)
                End If
                LocalCopy = False
            Catch ex As Exception
                ' Any failure with the central folder switches to the CompanyRoot folder. A
                ' failure while creating that fallback folder is not caught.
                LocalCopy = True
                AppLogger.LogMsg(LogLevel.WARNING, "Capture local report copy for:", ex.ToString)
                mReportFolder = Path.Combine(PACK_SLIPS_PATH_CRH, DateAndTime.Now.ToString(DATE_FORMAT))
                If Not Directory.Exists(mReportFolder) Then
                    Directory.CreateDirectory(mReportFolder)
                End If
            End Try

            FileName = $"{Report.parOrderNumber.Value}_PackSlips_{DateTime.Now:yyyy-MM-dd_HHmmss}.pdf"
            ReportFullPath = Path.Combine(mReportFolder, FileName)

            Try
                With Report.ExportOptions.Pdf
                    .Compressed = True
                    .ImageQuality = DevExpress.XtraPrinting.PdfJpegImageQuality.Low
                    .NeverEmbeddedFonts = "Courier New"
                    .DocumentOptions.Application = "FenvoVia Pack and Package"
                    .DocumentOptions.Author = My.User.Name
                    .DocumentOptions.Author = "FenvoVia Pack and Ship"
                    ' Produces "order, user name, Pack And Ship and Fulfillment", joined with
                    ' comma and space.
                    .DocumentOptions.Keywords = String.Join(", ", {Report.parOrderNumber.Value.ToString(), My.User.Name, "Pack And Ship and Fulfillment"})
                    .DocumentOptions.Subject = ""
                    .DocumentOptions.Title = ""
                    Report.ExportToPdf(ReportFullPath)
                End With

            Catch ex As Exception
                AppLogger.LogMsg(LogLevel.ERROR, "Failed to export Pack Slip as PDF:", ex.ToString)
            End Try

            ' Printing runs even if the export failed, so ReportFullPath may name a file that was
            ' never written.
            Dim PrintTool As New DevExpress.XtraReports.UI.ReportPrintTool(Report)
            PrintTool.Print()
        End Sub

        ''' <summary>
        ''' Releases nothing of its own. Outside debug mode it only suppresses finalization.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If DebugMode Then Exit Sub
            Static disposedValue As Boolean = False
            disposedValue = True
            GC.SuppressFinalize(Me)
        End Sub
    End Class
End Namespace
