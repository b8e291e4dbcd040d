' Declares frmMain's nested Protected RunState enum, naming nine stages from Startup to
' PrintPackSlip; this partial file holds no logic.
Imports DevExpress.Pdf
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.TextEditController
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Drawing
Imports RenleTro
Imports RenleTro.[GS1]
Imports RenleTro.Zebra
Imports RenleTro.Zebra.Transport
Imports System.ServiceModel.Channels
Imports System.Timers
Imports Westwind.Utilities
Imports WIA
Imports System.Management
Imports FenvoViaFilterSkin
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Drawing.Printing
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Namespace FenvoVia.PackandShip
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Enum declaring when the form is running from scan to scan.
    ''' </summary>
    Protected Enum RunState
        ''' <summary>
        ''' With no explicit values, members take Integer values 0 through 8 in declaration order,
        ''' so Startup is 0 and is the default of any unset RunState; inserting or reordering
        ''' members shifts every later value.
        ''' </summary>
        Startup
        UserLogin
        BarcodePair
        ScanCartToStart
        ReviewComments1
        ScanCartList
        ScanPackList
        VerifyPack
        PrintPackSlip
    End Enum

End Class
End Namespace
