''' <summary>
''' Lists the fix kinds of a GPX 1.1 point. XmlEnum maps Item2d and Item3d to "2d" and "3d" because
''' identifiers cannot start with a digit. The other members serialize under their own names.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.topografix.com/GPX/1/1")> _
Public Enum fixType

    '''<remarks/>
    none

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2d")> _
    Item2d

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3d")> _
    Item3d

    '''<remarks/>
    dgps

    '''<remarks/>
    pps
End Enum
