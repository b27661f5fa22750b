Imports System.Drawing.Printing
''' <summary>
''' One installed printer: its name, the text shown for it, and whether it is the default.
''' </summary>
Public Class Printer
    Public ReadOnly Property PrinterName() As String
        Get
            Return _PrinterName
        End Get
    End Property
    Private _PrinterName As String
    Public ReadOnly Property DisplayText() As String
        Get
            Return _DisplayText
        End Get
    End Property
    Private _DisplayText As String
    Public ReadOnly Property IsDefault() As Boolean
        Get
            Return _IsDefault
        End Get
    End Property
    Private _IsDefault As Boolean
    ''' <summary>
    ''' Private, so instances come only from GetPrinters.
    ''' </summary>
    Private Sub New(ByVal strPrinterName As String, ByVal strDisplayText As String, ByVal blnIsDefault As Boolean)
        Me._PrinterName = strPrinterName
        Me._DisplayText = strDisplayText
        Me._IsDefault = blnIsDefault
    End Sub
    ''' <summary>
    ''' List controls show DisplayText, so the default printer appears with its marker.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.DisplayText
    End Function

    'Get a collection of installed printers on this computer. 
    Public Shared Function GetPrinters() As List(Of Printer)
        ' Stays empty when no printers are installed.
        Dim ls As New List(Of Printer)
        'First get the default printer for this PC - System.Drawing.Printing.PrinterSettings.PrinterName  gets the Name of the Default Printer for 
        'this PC if the PrinterName is set to nothing. 
        Dim oPrinterSettings As PrinterSettings = New PrinterSettings()
        Dim strDefault As String = Nothing
        If oPrinterSettings IsNot Nothing Then
            strDefault = oPrinterSettings.PrinterName
        End If

        'PrinterSettings.InstalledPrinters() - Gets all the printers name installed on this PC. 
        For Each strInstalledName As String In PrinterSettings.InstalledPrinters
            ' Exact, case-sensitive match, so when no default name is found no entry is marked.
            If (strInstalledName.Equals(strDefault)) Then
                ls.Add(New Printer(strInstalledName, strInstalledName + " (default)", True))
            Else
                ls.Add(New Printer(strInstalledName, strInstalledName, False))
            End If
        Next

        Return ls
    End Function
End Class
