' Holds four values, Id, IntegradorId, SubconjuntoId and SubconjuntoName, each as a property over
' a private field with no checks in its setter. System.ComponentModel attributes steer how
' property grids and data binding treat them. Every property is bindable, read-only and in the
' Datos category, but only IntegradorId and SubconjuntoName are browsable. The nested FieldName
' class gives each property's column name.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_SubConjuntosIntegradorInfo

    Private _Id As Integer
    ''' <summary>
    ''' Browsable(False) hides Id from property grids and ReadOnly(True) blocks editing there, yet
    ''' code can still assign it through the public setter.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.ReadOnly(True)> _
    <System.ComponentModel.DesignOnly(False)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Category("Datos")> _
    <System.ComponentModel.Description("Indica el...")> _
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Private _IntegradorId As Integer
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignOnly(False)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.ReadOnly(True)> _
    <System.ComponentModel.Category("Datos")> _
    <System.ComponentModel.Description("Indica el...")> _
    Public Property IntegradorId() As Integer
        Get
            Return _IntegradorId
        End Get
        Set(ByVal value As Integer)
            _IntegradorId = value
        End Set
    End Property

    Private _SubconjuntoId As Integer
    <System.ComponentModel.Browsable(False)> _
  <System.ComponentModel.ReadOnly(True)> _
  <System.ComponentModel.DesignOnly(False)> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.Category("Datos")> _
  <System.ComponentModel.Description("Indica el...")> _
    Public Property SubconjuntoId() As Integer
        Get
            Return _SubconjuntoId
        End Get
        Set(ByVal value As Integer)
            _SubconjuntoId = value
        End Set
    End Property

    Private _SubconjuntoName As String
    ''' <summary>
    ''' DisplayName makes grids label this property SubConjunto instead of SubconjuntoName. It is
    ''' the only property in this class with a display name of its own.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
     <System.ComponentModel.DesignOnly(False)> _
     <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.DisplayName("SubConjunto")> _
    <System.ComponentModel.Description("Indica el...")> _
    <System.ComponentModel.ReadOnly(True)> _
    <System.ComponentModel.Category("Datos")> _
    Public Property SubconjuntoName() As String
        Get
            Return _SubconjuntoName
        End Get
        Set(ByVal value As String)
            _SubconjuntoName = value
        End Set
    End Property

    Public Class FieldName
        ''' <summary>
        ''' This is the only constant here that differs from its property name; the remaining three
        ''' are spelled as their properties.
        ''' </summary>
        Public Const Id As String = "num_doc"
        Public Const IntegradorId As String = "IntegradorId"
        Public Const SubconjuntoId As String = "SubconjuntoId"
        Public Const SubconjuntoName As String = "SubconjuntoName"
    End Class

End Class
End Namespace
