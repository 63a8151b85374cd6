' Holds one product record as plain properties and names the database column behind each one. The
' nested FieldName constants supply the column names for reading and writing rows. The explicit
' properties near the top store their values in protected backing fields that the constructor
' seeds, while the remaining auto-properties keep their type defaults. No property validates or
' converts its value.
Namespace eBOOK.EntityObjects.DefaultBooks
Public Class CLS_ProductInfo

    ''' <summary>
    ''' These supplier fields sit apart from the rest of the properties, but FieldName still maps
    ''' them to columns of the same name.
    ''' </summary>
    Public Property RFCProveedor As String
    Public Property RazonSocialProveedor As String


    ''' <summary>
    ''' Column names keyed by property name. Many differ from their property: Id reads column
    ''' NUM_DOC, Price reads ValorUnitario, and the Tax property pairs with the Taxes constant.
    ''' Callers must go through these constants rather than the property names.
    ''' </summary>
    Public Class FieldName


        Public Const Id As String = "NUM_DOC"
        Public Const Code As String = "Clave"
        Public Const Name As String = "Descripcion"
        Public Const Description As String = "DescripcionLarga"
        Public Const CategoryId As String = "IdCategoria"
        Public Const Price As String = "ValorUnitario"
        Public Const Taxes As String = "Impuesto"
        Public Const CurrencyId As String = "IdMoneda"
        Public Const BarCode As String = "CodigoProducto"
        Public Const MeasureUnit As String = "Medida"
        Public Const AccountNumber As String = "CveCtaContable"
        Public Const PackingUnit As String = "Empaque"
        Public Const Group1 As String = "Agrupacion1"
        Public Const Group2 As String = "Agrupacion2"
        Public Const PackingQuantity As String = "CanEmp"
        Public Const MeasureUnitQuantity As String = "CanUM"
        Public Const MinimumQuantity As String = "CantidadMinima"
        Public Const MaximumQuantity As String = "CantidadMaxima"
        Public Const Price2 As String = "PrecioDeVenta2"
        Public Const Price3 As String = "PrecioDeVenta3"
        Public Const Price4 As String = "PrecioDeVenta4"
        Public Const Weight As String = "Peso"
        Public Const ApplicableTaxes As String = "Impuestos"
        ''' <summary>
        ''' ApplicableTaxesMultId and impuesto_multid further down are separate entries, each with
        ''' its own column name and property. Their column names differ in both case and plural, so
        ''' neither stands in for the other.
        ''' </summary>
        Public Const ApplicableTaxesMultId As String = "Impuestos_multid"
        Public Const MonetaryStock As String = "Exis_TeorC"
        Public Const QuantityStock As String = "Exis_TeorU"
        Public Const LastEntryPrice As String = "Ult_Prec"
        Public Const LastEntryDate As String = "fha_ent"
        Public Const LastOutputPrice As String = "Ult_Prsa"
        Public Const LastOutputDate As String = "fhaSal"
        Public Const FactorConversion As String = "factor_con"
        Public Const ClaveIngrediente As String = "Cve_Ingred"
        Public Const RazonSocialProveedor As String = "RazonSocialProveedor"
        Public Const RFCProveedor As String = "RFCProveedor"
        Public Const PrecioMinimo As String = "PrecioMinimo"
        Public Const PrecioMaximo As String = "PrecioMaximo"
        Public Const IEPS As String = "IEPS"
        Public Const AfectaExistencia As String = "AfectaExistencia"
        Public Const AgrupadorSAT As String = "AgrupadorSAT"
        Public Const ClaveProdServ As String = "ClaveProdServ"
        Public Const ClaveUnidad As String = "ClaveUnidad"
        Public Const Descuento As String = "Descuento"
        Public Const ValidaCtaContable As String = "ValidaCtaContable"
        Public Const CostoFijo As String = "CostoFijo"
        Public Const CuentaCompaq As String = "CuentaCompaq"
        Public Const Esrecurrente As String = "Esrecurrente"
        Public Const impuesto_multid As String = "impuesto_multid"
        Public Const ObjetoImpuesto As String = "ObjetoImp"
    End Class

    ''' <summary>
    ''' These are protected, so subclasses can read or write them directly without passing through
    ''' the properties.
    ''' </summary>
    Protected m_Id As Long
    Protected m_Code As String
    Protected m_Name As String
    Protected m_Description As String
    Protected m_CategoryId As Integer
    Protected m_Price As Decimal
    Protected m_Tax As Decimal

    ''' <summary>
    ''' Seeds the text fields with empty strings, so a new product's Code, Name and Description are
    ''' not Nothing until a caller sets them. Sets CategoryId to -1 instead of 0. m_Id and m_Tax
    ''' stay at their default of 0.
    ''' </summary>
    Public Sub New()
        m_Code = String.Empty
        m_Name = String.Empty
        m_Description = String.Empty
        m_CategoryId = -1
        m_Price = 0D
    End Sub
    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal value As Long)
            m_Id = value
        End Set
    End Property
    ''' <summary>
    ''' The setters store values as given, so assigning Nothing here undoes the constructor's
    ''' empty-string default.
    ''' </summary>
    Public Property Code() As String
        Get
            Return m_Code
        End Get
        Set(ByVal value As String)
            m_Code = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property
    Public Property CategoryId() As Integer
        Get
            Return m_CategoryId
        End Get
        Set(ByVal value As Integer)
            m_CategoryId = value
        End Set
    End Property
    Public Property Price() As Decimal
        Get
            Return m_Price
        End Get
        Set(ByVal value As Decimal)
            m_Price = value
        End Set
    End Property
    Public Property Tax() As Decimal
        Get
            Return m_Tax
        End Get
        Set(ByVal value As Decimal)
            m_Tax = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 1 through its initializer, unlike the other auto-properties, which keep type
    ''' defaults: strings are Nothing, numbers are 0 and dates are the default Date value.
    ''' </summary>
    Public Property CurrencyId As Integer = 1
    Public Property BarCode As String
    Public Property MeasureUnit As String
    Public Property AccountNumber As String
    Public Property PackingUnit As String
    Public Property Group1 As String
    Public Property Group2 As String
    Public Property PackingQuantity As Double
    Public Property MeasureUnitQuantity As Double
    Public Property MinimumQuantity As Double
    Public Property MaximumQuantity As Double
    ''' <summary>
    ''' Prices 2 to 4 are Decimal, while PrecioMinimo and PrecioMaximo below are Double, so
    ''' arithmetic mixing them yields a Double.
    ''' </summary>
    Public Property Price2 As Decimal
    Public Property Price3 As Decimal
    Public Property Price4 As Decimal
    Public Property Weight As Double
    Public Property ApplicableTaxes As String
    Public Property ApplicableTaxesMultId As Integer
    Public Property MonetaryStock As Decimal
    Public Property QuantityStock As Double
    Public Property LastEntryPrice As Decimal
    ''' <summary>
    ''' Entry and output dates hold the default Date value until set, because Date is a value type
    ''' and cannot be Nothing.
    ''' </summary>
    Public Property LastEntryDate As Date
    Public Property LastOutputPrice As Decimal
    Public Property LastOutputDate As Date
    Public Property FactorConversion As String
    Public Property ClaveIngrediente As String
    Public Property PrecioMinimo As Double
    Public Property PrecioMaximo As Double
    Public Property IEPS As Double
    Public Property AfectaExistencia As String
    Public Property ClaveProdServ As String
    Public Property ClaveUnidad As String
    Public Property Descuento As String
    Public Property AgrupadorSAT As String
    Public Property ValidaCtaContable As Integer
    Public Property CostoFijo As Integer
    Public Property CuentaCompaq As Integer
    Public Property Esrecurrente As Boolean
    Public Property impuesto_multid As Integer
    Public Property ObjetoImpuesto As String
End Class
End Namespace
