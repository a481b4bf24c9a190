' Finds an external PDF reader's program path in the registry and stores it in the shared Pfad_PDF
' for later use when opening the documentation. If the lookup fails, the path is left empty and a
' hint box is shown.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Partial Public Class PlanEx_Main

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+++++ PlanExMain.bas Subs für Bildschirm- und Druckausgabe
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    '++++++++++++++++++++++++++++
    'Ausgabe eines kurzen Handbuchs
    Public Shared Sub P91_HandbuchReader(ByRef KzFehler As Boolean, ByRef MyForm As Form3_Main)
        '++++++++++++++++++++++++++++
        ' Sucht den Acrobat Reader

        Dim ReaderString As String
        Dim RegClassesRootacrobatreader As RegistryKey
        Dim i, Slen As Short

        ' An already configured path is kept; only empty, all-blank or the placeholder
        ' "PathReader" values go on to the lookup.
        If Len(RTrim(Pfad_PDF)) <> 0 And Pfad_PDF <> "PathReader" Then Return

        'Kontrolle, ob ein PDF-Reader vorhanden ist
        Try
            ' OpenSubKey returns Nothing when the key is missing, so the GetValue below then
            ' throws and lands in the Catch.
            RegClassesRootacrobatreader = Registry.ClassesRoot.OpenSubKey("Software\Adobe\Acrobat\Exe", False)
            If Pfad_PDF = Nothing Or Pfad_PDF = "" Or Pfad_PDF = "PathReader" Then
                Pfad_PDF = ""
                ' The empty name reads the key's default value.
                ReaderString = RegClassesRootacrobatreader.GetValue("")
                Slen = Len(RTrim(ReaderString))
                For i = 1 To Slen
                    ' Character 34 is the double quote, so "C:\R\r.exe" /x becomes C:\R\r.exe /x.
                    If Not Asc(Mid(ReaderString, i, 1)) = 34 Then
                        Pfad_PDF = Pfad_PDF & Mid(ReaderString, i, 1)
                    End If
                Next
            End If
        Catch
            ' Clearing the path keeps a half-built string from being used.
            Pfad_PDF = ""
            P92_TextHandbuchReaderFehlt()
        Finally
            ' Finally closes the key after both success and failure.
            If RegClassesRootacrobatreader IsNot Nothing Then RegClassesRootacrobatreader.Close()
        End Try

    End Sub

    '+++++++++++++++++++++++++++++++
    Public Shared Sub P92_TextHandbuchReaderFehlt()
        '+++++++++++++++++++++++++++++++

        MessageBox.Show("Die PlanEx-Dokumentationen (Übersicht, Kurzanleitunge, Handbuch) erfordern das Vorhandensein eines Acrobat Readers! Dieser kann kostenlos unter http://www.download-jetzt.net/adobe-reader/ heruntergeladen werden!" + "Alternativ können Sie im Gleisplan-Editor unter Einstellungen einen alternativen Reader bestimmen, in dem Sie dort Pfad und Namen Ihres individuellen Readers eintragen", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)

    End Sub

End Class
