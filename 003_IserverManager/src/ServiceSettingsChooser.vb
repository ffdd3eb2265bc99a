' Lets the user pick one service entry from a drop-down list. The constructor builds the designer
' controls, then reads the "serviceSettingsSection" configuration section as an ArrayList. The
' Load handler then binds the combo box to that list, and it shows and keys each item by
' ServiceName. ServiceSettings returns the selected item cast back to that type. It gives Nothing
' when no item is selected.
Partial Public Class ServiceSettingsChooser
    Inherits System.Windows.Forms.Form

#Region " Members "

    Dim m_ServiceSettingsCollection As ArrayList

#End Region

#Region " Public Properties "

    Public ReadOnly Property ServiceSettings() As ServiceSettings
        Get
            Return DirectCast(Me.cbxServiceSettings.SelectedItem, ServiceSettings)
        End Get
    End Property

    Public ReadOnly Property ServiceSettingsCollection() As ArrayList
        Get
            Return m_ServiceSettingsCollection
        End Get
    End Property

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_ServiceSettingsCollection = CType(System.Configuration.ConfigurationSettings.GetConfig("serviceSettingsSection"), ArrayList)

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " Event Handlers "

    Private Sub ServiceSettingsChooser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Init()
    End Sub

#End Region

#Region " Private Methods "

    Private Sub Init()
        Me.cbxServiceSettings.DataSource = Me.ServiceSettingsCollection
        Me.cbxServiceSettings.DisplayMember = "ServiceName"
        Me.cbxServiceSettings.ValueMember = "ServiceName"
    End Sub

#End Region

End Class
