Imports System.Data.SqlClient

Public Class SqlConnectionHandler
  Private conn As SqlConnection

  ''' <summary>
  ''' Open remembers the state it found, and Close closes only if the connection was closed before
  ''' that Open, so an already open one stays open.
  ''' </summary>
  Private oldstate As ConnectionState = ConnectionState.Closed
  Public Sub New(ByVal connection As SqlConnection)
    Me.conn = connection
  End Sub

  Public Sub Open()
    oldstate = conn.State
    If conn.State <> ConnectionState.Open Then
      conn.Open()
    End If
  End Sub

  Public Sub Close()
    If oldstate = ConnectionState.Closed Then
      conn.Close()
    End If
    oldstate = ConnectionState.Closed
  End Sub
End Class
