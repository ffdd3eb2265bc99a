' Wraps a web service proxy for the single active center and shows a status form while each remote
' call runs. The constructor loads the center's row and builds the proxy from it. Login sends the
' credentials stored in that row. The data calls unpack a Hashtable of named arguments into typed
' parameters for the proxy. Each call sets the message, shows the form, pumps the message loop so
' it paints, and hides it again in a Finally block. Logout only contacts the service after a
' successful Login.
Option Strict On
Option Explicit On 

Imports System.Data.SqlClient

Public Class MiteniaComm
' Kommunikációhoz szükséges ws proxy objektuma.
Private MiteniaService As hu.caltavik.mitenia.MiteniaService
' Ha már sikeresen bejelentkeztünk, akkor ezt true-ra állítjuk. Logoutkor ez ellenőrizve van.
Private logged_in As Boolean = False
' A form mium az összes többi
Private MiteniaCommForm As New MiteniaCommForm 
' A centerhez tartoó sor
Private CenterRow As DataRow
Public Sub New()
   ' Only the first active center is used, so the query must return at least one row or Rows(0)
   ' fails.
   Dim sql As String = "SELECT TOP 1 * FROM istCenter WHERE center_SysActive=1"
   CenterRow = Globals.ExecuteReader(sql, Nothing, Nothing, False, Nothing, -1).Rows(0)
   ' Every call below checks MiteniaService for Nothing. In that case the function returns
   ' Nothing and Login returns False.
   Me.MiteniaService = Globals.SetUpMiteniaService(Me.CenterRow)
End Sub

Public Function Login() As Boolean
   Login = False
   Me.MiteniaCommForm.MessageLabel.Text = Globals.GetMessage(361)
   Me.MiteniaCommForm.Show()
   ' DoEvents lets the form paint before the blocking service call holds the UI thread.
   Windows.Forms.Application.DoEvents()
   Try
   If Not IsNothing(Me.MiteniaService) Then
      ' The client is identified as the IP address followed by the machine name in parentheses,
      ' e.g. "IP (HOSTNAME)". Login, password and tech id come straight from the center row and
      ' must hold byte arrays and an integer.
      If Me.MiteniaService.ClientLogin(Globals.GetIPAddress() + " (" + System.Environment.MachineName() & ")", CType(Me.CenterRow("center_NALogin"), Byte()), CType(Me.CenterRow("center_NAPassword"), Byte()), CType(Me.CenterRow("center_TechId"), Integer)) Then
         Me.logged_in = True
         Login = True
      End If
   End If
   Finally
   ' Finally hides the form even when the service throws, but the exception still reaches the
   ' caller.
   Me.MiteniaCommForm.Hide()
   End Try
End Function
' Program adatok lekérése a Nutráról.
Public Function GetCatalogProgram() As DataSet
   Me.MiteniaCommForm.MessageLabel.Text = "Adatok lekérése a Nutráról."
   Me.MiteniaCommForm.Show()
   Windows.Forms.Application.DoEvents()
   Try
   If Not IsNothing(Me.MiteniaService) Then
      GetCatalogProgram = Me.MiteniaService.GetCatalogProgram()
   End If
   Finally
   Me.MiteniaCommForm.Hide()
   End Try
End Function

Public Function GetServices(ByVal args As Hashtable) As DataSet
   Me.MiteniaCommForm.MessageLabel.Text = "Adatok lekérése a Nutráról."
   Me.MiteniaCommForm.Show()
   Windows.Forms.Application.DoEvents()
   Try
   If Not IsNothing(Me.MiteniaService) Then
      ' Every key must be present in args with a value castable to the listed type. The same holds
      ' for the other Hashtable-based calls.
      GetServices = Me.MiteniaService.GetServices( _
            CType(args("trag_UniId"), Integer), _
            CType(args("DateFrom"), DateTime), _
            CType(args("DateTo"), DateTime), _
            CType(args("program_UniId"), Integer), _
            CType(args("ServiceFilterType"), Int16), _
            CType(args("DateFilterType"), Int16))
   End If
   Finally
   Me.MiteniaCommForm.Hide()
   End Try
End Function

Public Function GetTransportStages(ByVal args As Hashtable) As Data.DataSet
   Me.MiteniaCommForm.MessageLabel.Text = "Adatok lekérése a Nutráról."
   Me.MiteniaCommForm.Show()
   Windows.Forms.Application.DoEvents()
   Try
   If Not IsNothing(Me.MiteniaService) Then
      GetTransportStages = Me.MiteniaService.GetTransportStages( _
            CType(args("trag_UniId"), Integer), _
            CType(args("TurnTransGroupId"), String()), _
            CType(args("OnlyTransport"), Boolean), _
            CType(args("ReservationDS"), DataSet))
   End If
   Finally
   Me.MiteniaCommForm.Hide()
   End Try
End Function
Public Function GetAccomCont(ByVal args As Hashtable) As DataSet
   Me.MiteniaCommForm.MessageLabel.Text = "Adatok lekérése a Nutráról."
   Me.MiteniaCommForm.Show()
   Windows.Forms.Application.DoEvents()
   Try
   If Not IsNothing(Me.MiteniaService) Then
      GetAccomCont = Me.MiteniaService.GetAccomCont( _
            CType(args("trag_UniId"), Integer), _
            CType(args("DateFrom"), DateTime), _
            CType(args("DateTo"), DateTime), _
            CType(args("accomroomtype_UniId"), Integer))
   End If
   Finally
   Me.MiteniaCommForm.Hide()
   End Try
End Function

Public Function ReservationSending(ByVal args As Hashtable) As Data.DataSet
   Me.MiteniaCommForm.MessageLabel.Text = "Foglalás mentése a Nutrára"
   Me.MiteniaCommForm.Show()
   Windows.Forms.Application.DoEvents()
   Try
   If Not IsNothing(Me.MiteniaService) Then
      ' The key name ResevationXML must match exactly as spelled when callers fill args.
      ReservationSending = Me.MiteniaService.ReservationSending( _
            CType(args("trag_UniId"), Integer), _
            CType(args("ResevationXML"), String))
   End If
   Finally
   Me.MiteniaCommForm.Hide()
   End Try
End Function

Public Sub Logout()
   ' logged_in is only set after a successful Login, so MiteniaService is not Nothing here.
   If Me.logged_in Then
      Me.MiteniaCommForm.MessageLabel.Text = Globals.GetMessage(362)
      Me.MiteniaCommForm.Show()
      Windows.Forms.Application.DoEvents()
      Try
      ' The service's logout reply is shown to the user as is. If Logout throws, logged_in stays
      ' True, so a later Logout retries.
      MsgBox(Me.MiteniaService.Logout())
      Me.logged_in = False
      Finally
      Me.MiteniaCommForm.Hide()
      End Try
   End If
End Sub
End Class
