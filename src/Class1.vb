Imports System.Xml
Imports System.Xml.Serialization
Imports System.Data.SqlTypes

''' <summary>
''' Serializable allows runtime serialization of instances. DebuggerStepThrough makes the debugger
''' step over these accessors. DesignerCategory("code") opens the class in the code editor rather
''' than a designer. XmlType assigns the type to the namespace used when its content is read or
''' written.
''' </summary>
<Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.topografix.com/GPX/1/1")> _
Public Class wptType

    Private eleField As Double

    ''' <summary>
    ''' This is a paired flag: the serializer writes ele only while this is True, and sets it to
    ''' True when an ele element is read. Because a Double cannot be Nothing, the flag is the only
    ''' way to tell an omitted elevation from 0. The same pairing holds for time, magvar,
    ''' geoidheight, fix, hdop, vdop, pdop and ageofdgpsdata.
    ''' </summary>
    Private eleFieldSpecified As Boolean

    ''' <summary>
    ''' Date has no empty state either. A new instance holds Date.MinValue, which stays out of the
    ''' XML as long as timeSpecified is False.
    ''' </summary>
    Private timeField As Date

    Private timeFieldSpecified As Boolean

    Private magvarField As Double

    Private magvarFieldSpecified As Boolean

    Private geoidheightField As Double

    Private geoidheightFieldSpecified As Boolean

    ''' <summary>
    ''' String members need no flag. A Nothing value leaves the element out, while an empty string
    ''' writes an empty element.
    ''' </summary>
    Private nameField As String

    Private cmtField As String

    Private descField As String

    Private srcField As String

    ''' <summary>
    ''' Each array item becomes its own sibling link element, with no wrapping container element,
    ''' because of the XmlElement attribute on the link property.
    ''' </summary>
    Private linkField() As linkType

    Private symField As String

    Private typeField As String

    Private fixField As fixType

    Private fixFieldSpecified As Boolean

    ''' <summary>
    ''' The serializer maps the nonNegativeInteger and integer XML types, used here for sat and
    ''' dgpsid, to String. These values are therefore held as text and not parsed into a numeric
    ''' type.
    ''' </summary>
    Private satField As String

    ''' <summary>
    ''' hdop, vdop and pdop each carry their own flag, so any subset of the three can be present in
    ''' a document and round-trip as such.
    ''' </summary>
    Private hdopField As Double

    Private hdopFieldSpecified As Boolean

    Private vdopField As Double

    Private vdopFieldSpecified As Boolean

    Private pdopField As Double

    Private pdopFieldSpecified As Boolean

    Private ageofdgpsdataField As Double

    Private ageofdgpsdataFieldSpecified As Boolean

    Private dgpsidField As String

    ''' <summary>
    ''' Holds foreign child content of the extensions element. A Nothing value leaves that element
    ''' out.
    ''' </summary>
    Private extensionsField As extensionsType

    ''' <summary>
    ''' lat and lon are XML attributes with no Specified flag, so both are always written. A point
    ''' whose coordinates were never assigned serializes as 0, 0.
    ''' </summary>
    Private latField As Double

    Private lonField As Double

    Public Property ele() As Double
        Get
            Return Me.eleField
        End Get
        Set(value As Double)
            Me.eleField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML. The serializer still finds and uses it
    ''' through the eleSpecified naming pattern.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property eleSpecified() As Boolean
        Get
            Return Me.eleFieldSpecified
        End Get
        Set(value As Boolean)
            Me.eleFieldSpecified = value
        End Set
    End Property

    Public Property time() As Date
        Get
            Return Me.timeField
        End Get
        Set(value As Date)
            Me.timeField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property timeSpecified() As Boolean
        Get
            Return Me.timeFieldSpecified
        End Get
        Set(value As Boolean)
            Me.timeFieldSpecified = value
        End Set
    End Property

    Public Property magvar() As Double
        Get
            Return Me.magvarField
        End Get
        Set(value As Double)
            Me.magvarField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property magvarSpecified() As Boolean
        Get
            Return Me.magvarFieldSpecified
        End Get
        Set(value As Boolean)
            Me.magvarFieldSpecified = value
        End Set
    End Property

    Public Property geoidheight() As Double
        Get
            Return Me.geoidheightField
        End Get
        Set(value As Double)
            Me.geoidheightField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property geoidheightSpecified() As Boolean
        Get
            Return Me.geoidheightFieldSpecified
        End Get
        Set(value As Boolean)
            Me.geoidheightFieldSpecified = value
        End Set
    End Property

    Public Property name() As String
        Get
            Return Me.nameField
        End Get
        Set(value As String)
            Me.nameField = value
        End Set
    End Property

    Public Property cmt() As String
        Get
            Return Me.cmtField
        End Get
        Set(value As String)
            Me.cmtField = value
        End Set
    End Property

    Public Property desc() As String
        Get
            Return Me.descField
        End Get
        Set(value As String)
            Me.descField = value
        End Set
    End Property

    Public Property src() As String
        Get
            Return Me.srcField
        End Get
        Set(value As String)
            Me.srcField = value
        End Set
    End Property

    ''' <summary>
    ''' The element name is fixed as link, so reading collects every link child of the waypoint into
    ''' this one array, in document order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("link")>
    Public Property link() As linkType()
        Get
            Return Me.linkField
        End Get
        Set(value As linkType())
            Me.linkField = value
        End Set
    End Property

    Public Property sym() As String
        Get
            Return Me.symField
        End Get
        Set(value As String)
            Me.symField = value
        End Set
    End Property

    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set(value As String)
            Me.typeField = value
        End Set
    End Property

    Public Property fix() As fixType
        Get
            Return Me.fixField
        End Get
        Set(value As fixType)
            Me.fixField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property fixSpecified() As Boolean
        Get
            Return Me.fixFieldSpecified
        End Get
        Set(value As Boolean)
            Me.fixFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' The DataType makes the serializer treat this String as an XML nonNegativeInteger for schema
    ''' purposes, while the property still stores text.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>
    Public Property sat() As String
        Get
            Return Me.satField
        End Get
        Set(value As String)
            Me.satField = value
        End Set
    End Property

    Public Property hdop() As Double
        Get
            Return Me.hdopField
        End Get
        Set(value As Double)
            Me.hdopField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property hdopSpecified() As Boolean
        Get
            Return Me.hdopFieldSpecified
        End Get
        Set(value As Boolean)
            Me.hdopFieldSpecified = value
        End Set
    End Property

    Public Property vdop() As Double
        Get
            Return Me.vdopField
        End Get
        Set(value As Double)
            Me.vdopField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property vdopSpecified() As Boolean
        Get
            Return Me.vdopFieldSpecified
        End Get
        Set(value As Boolean)
            Me.vdopFieldSpecified = value
        End Set
    End Property

    Public Property pdop() As Double
        Get
            Return Me.pdopField
        End Get
        Set(value As Double)
            Me.pdopField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property pdopSpecified() As Boolean
        Get
            Return Me.pdopFieldSpecified
        End Get
        Set(value As Boolean)
            Me.pdopFieldSpecified = value
        End Set
    End Property

    Public Property ageofdgpsdata() As Double
        Get
            Return Me.ageofdgpsdataField
        End Get
        Set(value As Double)
            Me.ageofdgpsdataField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property ageofdgpsdataSpecified() As Boolean
        Get
            Return Me.ageofdgpsdataFieldSpecified
        End Get
        Set(value As Boolean)
            Me.ageofdgpsdataFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Same String-for-integer mapping as sat. Nothing leaves the element out.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>
    Public Property dgpsid() As String
        Get
            Return Me.dgpsidField
        End Get
        Set(value As String)
            Me.dgpsidField = value
        End Set
    End Property

    Public Property extensions() As extensionsType
        Get
            Return Me.extensionsField
        End Get
        Set(value As extensionsType)
            Me.extensionsField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property lat() As Double
        Get
            Return Me.latField
        End Get
        Set(value As Double)
            Me.latField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property lon() As Double
        Get
            Return Me.lonField
        End Get
        Set(value As Double)
            Me.lonField = value
        End Set
    End Property

End Class

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.topografix.com/GPX/1/1")> _
Public Class extensionsType

    ''' <summary>
    ''' XmlAnyElement on Any gathers every child element of extensions as a raw XmlElement and
    ''' writes them back as they are. Extension content therefore survives a read-write cycle
    ''' without a matching class.
    ''' </summary>
    Private anyField() As XmlElement

    <System.Xml.Serialization.XmlAnyElementAttribute()> _
    Public Property Any() As XmlElement()
        Get
            Return Me.anyField
        End Get
        Set(value As XmlElement())
            Me.anyField = value
        End Set
    End Property

End Class

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.topografix.com/GPX/1/1")> _
Public Class boundsType

    ''' <summary>
    ''' These four values are attributes describing a latitude and longitude box. No check enforces
    ''' minlat &lt;= maxlat or minlon &lt;= maxlon. All four are always written, even when left at
    ''' 0.
    ''' </summary>
    Private minlatField As Double

    Private minlonField As Double

    Private maxlatField As Double

    Private maxlonField As Double

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property minlat() As Double
        Get
            Return Me.minlatField
        End Get
        Set(value As Double)
            Me.minlatField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property minlon() As Double
        Get
            Return Me.minlonField
        End Get
        Set(value As Double)
            Me.minlonField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property maxlat() As Double
        Get
            Return Me.maxlatField
        End Get
        Set(value As Double)
            Me.maxlatField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property maxlon() As Double
        Get
            Return Me.maxlonField
        End Get
        Set(value As Double)
            Me.maxlonField = value
        End Set
    End Property

End Class

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.topografix.com/GPX/1/1")> _
Public Class copyrightType

    ''' <summary>
    ''' year carries the gYear DataType but is stored as String, so the text is written exactly as
    ''' assigned rather than formatted from a number or Date.
    ''' </summary>
    Private yearField As String

    ''' <summary>
    ''' license uses the anyURI DataType and is also kept as plain String, so the serializer writes
    ''' it unchanged.
    ''' </summary>
    Private licenseField As String

    Private authorField As String

    <System.Xml.Serialization.XmlElementAttribute(DataType:="gYear")> _
    Public Property year() As String
        Get
            Return Me.yearField
        End Get
        Set(value As String)
            Me.yearField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="anyURI")> _
    Public Property license() As String
        Get
            Return Me.licenseField
        End Get
        Set(value As String)
            Me.licenseField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property author() As String
        Get
            Return Me.authorField
        End Get
        Set(value As String)
            Me.authorField = value
        End Set
    End Property

End Class

''' <summary>
''' A link to an external resource; href is an attribute, text and type are optional elements.
''' </summary>
<Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.topografix.com/GPX/1/1")> _
Public Class linkType

    Private textField As String

    Private typeField As String

    Private hrefField As String

    Public Property text() As String
        Get
            Return Me.textField
        End Get
        Set(value As String)
            Me.textField = value
        End Set
    End Property

    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set(value As String)
            Me.typeField = value
        End Set
    End Property

    ''' <summary>
    ''' A Nothing href leaves the attribute out entirely. The text and type elements are likewise
    ''' skipped when Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")> _
    Public Property href() As String
        Get
            Return Me.hrefField
        End Get
        Set(value As String)
            Me.hrefField = value
        End Set
    End Property

End Class
