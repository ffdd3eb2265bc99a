Option Strict On

Imports System.Data.SqlClient

Public Class MiteniaCommForm
   Inherits System.Windows.Forms.Form

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call
      Me.PictureBox1.Image = Me.ImageList1.Images(0)
      ' Kapcsolódási objektom inicilaizálása
      Me.connection = New SqlConnection(Globals.ConnectionString)
      ' The connection must be created first because LoadMessages receives it.
      Globals.LoadMessages(Me.GetType.Name, Me.connection)
   End Sub

End Class
