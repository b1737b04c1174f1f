' XML-serializable data classes for the urn:OPENcontrol namespace, which XmlSerializer maps to
' elements such as DE-FRAME, DE-FIELD-CONTROL and DE-FIELD-CHECK. The property classes keep
' private backing fields behind public properties. Every setter stores the value and then raises
' PropertyChanged with the property's name, so bound views and listeners see each assignment.
' DEFIELDCHECK nests a DEFIELDCONTROL as its value element. Element order follows each property's
' Order attribute, and byte arrays travel as base64 text.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace OpenControl
#Region "BootPhaseEnquiry"
    ''' <summary>Representa al objeto BootPhaseEnquiry</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="urn:OPENcontrol")> _
    Public Class BootPhaseEnquiry
        Implements System.ComponentModel.INotifyPropertyChanged

        'change event
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        'raises the changed event
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' BootPhaseEnquiry has no properties, so it maps to an empty element; because this
            ' raiser is Protected, only the class or a subclass can call it.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

#End Region

#Region "De Frame"

    ''' <summary>
    ''' Class de frame.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="DE-FRAME", [Namespace]:="urn:OPENcontrol")> _
    Public Class DEFRAME
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' row and col are 16-bit unsigned, 0 to 65535, and serialize as plain numbers in the row
        ''' and col elements.
        ''' </summary>
        Private rowField As UShort
        Private colField As UShort
        Private lenField As UShort
        ''' <summary>
        ''' Holds raw bytes; len is a separate field, and nothing here ties it to the length of
        ''' text.
        ''' </summary>
        Private textField() As Byte

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property row() As UShort
            Get
                Return Me.rowField
            End Get
            Set(ByVal value As UShort)
                Me.rowField = value
                ' Raised after the store, with no equality check, so assigning the same row again
                ' still notifies; with no handler attached, RaiseEvent does nothing.
                Me.RaisePropertyChanged("row")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
        Public Property col() As UShort
            Get
                Return Me.colField
            End Get
            Set(ByVal value As UShort)
                Me.colField = value
                Me.RaisePropertyChanged("col")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
        Public Property len() As UShort
            Get
                Return Me.lenField
            End Get
            Set(ByVal value As UShort)
                Me.lenField = value
                Me.RaisePropertyChanged("len")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True, Order:=3)> _
        Public Property text() As Byte()
            Get
                ' Returns the stored array itself, so a caller who edits its bytes changes this
                ' object without any PropertyChanged.
                Return Me.textField
            End Get
            Set(ByVal value() As Byte)
                ' IsNullable True writes a Nothing array as an element marked xsi:nil instead of
                ' leaving it out; an empty array gives an empty element.
                Me.textField = value
                Me.RaisePropertyChanged("text")
            End Set
        End Property

        'change event
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        'raises the changed event
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is always Me, so a listener attached to several frames uses the sender to
            ' tell which one changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

#End Region

#Region "De Field Control"

    ''' <summary>
    ''' Class de field control.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="DE-FIELD-CONTROL", [Namespace]:="urn:OPENcontrol")> _
    Public Class DEFIELDCONTROL
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' str-match and range-byte carry byte data as base64 text, while the numeric ranges below
        ''' are lists.
        ''' </summary>
        Private strmatchField() As Byte
        Private rangebyteField() As Byte

        ''' <summary>
        ''' Each range array serializes as a wrapper such as range-int with one item child per
        ''' entry, e.g. {3, 7} becomes two item elements; the items themselves may not be nil.
        ''' </summary>
        Private rangeintField() As Short
        ''' <summary>
        ''' rangelong and rangeulong hold 64-bit values and rangeint and rangeuint 16-bit ones,
        ''' which bounds what each list can carry, e.g. range-uint accepts 0 to 65535.
        ''' </summary>
        Private rangelongField() As Long
        Private rangeuintField() As UShort
        Private rangeulongField() As ULong
        Private rangefloatField() As Double
        Private rangedoubleField() As Double

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("str-match", DataType:="base64Binary", IsNullable:=True, Order:=0)> _
        Public Property strmatch() As Byte()
            Get
                ' Getters hand back the stored array reference unchanged, or Nothing if it was
                ' never set.
                Return Me.strmatchField
            End Get
            Set(ByVal value() As Byte)
                Me.strmatchField = value
                Me.RaisePropertyChanged("strmatch")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("range-byte", DataType:="base64Binary", IsNullable:=True, Order:=1)> _
        Public Property rangebyte() As Byte()
            Get
                Return Me.rangebyteField
            End Get
            Set(ByVal value() As Byte)
                Me.rangebyteField = value
                Me.RaisePropertyChanged("rangebyte")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute("range-int", IsNullable:=True, Order:=2), _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=False)> _
        Public Property rangeint() As Short()
            Get
                Return Me.rangeintField
            End Get
            Set(ByVal value() As Short)
                Me.rangeintField = value
                ' As with every setter here, replacing the array raises PropertyChanged, but
                ' changing an element inside it does not.
                Me.RaisePropertyChanged("rangeint")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute("range-long", IsNullable:=True, Order:=3), _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=False)> _
        Public Property rangelong() As Long()
            Get
                Return Me.rangelongField
            End Get
            Set(ByVal value() As Long)
                Me.rangelongField = value
                ' A Nothing array is written as a range-long element marked nil, so a reader can
                ' tell it apart from an empty list, which gives an empty wrapper.
                Me.RaisePropertyChanged("rangelong")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute("range-uint", IsNullable:=True, Order:=4), _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=False)> _
        Public Property rangeuint() As UShort()
            Get
                Return Me.rangeuintField
            End Get
            Set(ByVal value() As UShort)
                Me.rangeuintField = value
                Me.RaisePropertyChanged("rangeuint")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute("range-ulong", IsNullable:=True, Order:=5), _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=False)> _
        Public Property rangeulong() As ULong()
            Get
                Return Me.rangeulongField
            End Get
            Set(ByVal value() As ULong)
                Me.rangeulongField = value
                Me.RaisePropertyChanged("rangeulong")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute("range-float", IsNullable:=True, Order:=6), _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=False)> _
        Public Property rangefloat() As Double()
            Get
                Return Me.rangefloatField
            End Get
            Set(ByVal value() As Double)
                Me.rangefloatField = value
                Me.RaisePropertyChanged("rangefloat")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute("range-double", IsNullable:=True, Order:=7), _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=False)> _
        Public Property rangedouble() As Double()
            Get
                Return Me.rangedoubleField
            End Get
            Set(ByVal value() As Double)
                Me.rangedoubleField = value
                Me.RaisePropertyChanged("rangedouble")
            End Set
        End Property

        'change event
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        'raises the changed event
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

#End Region

#Region "DeFieldCheck"

    ''' <summary>
    ''' Class de field check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="DE-FIELD-CHECK", [Namespace]:="urn:OPENcontrol")> _
    Public Class DEFIELDCHECK
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' conv is a single byte, written first, ahead of value, because its Order is 0.
        ''' </summary>
        Private convField As Byte
        ''' <summary>
        ''' Holds a reference to a DEFIELDCONTROL, serialized as a nested value element carrying
        ''' that class's children; Nothing leaves the element out, because this property is not
        ''' marked nullable.
        ''' </summary>
        Private valueField As DEFIELDCONTROL

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property conv() As Byte
            Get
                Return Me.convField
            End Get
            Set(ByVal value As Byte)
                Me.convField = value
                Me.RaisePropertyChanged("conv")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
        Public Property value() As DEFIELDCONTROL
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As DEFIELDCONTROL)
                ' Inside this setter, value is the parameter rather than the property, so the
                ' field takes the passed object; events from the nested DEFIELDCONTROL are not
                ' forwarded.
                Me.valueField = value
                Me.RaisePropertyChanged("value")
            End Set
        End Property

        'change event
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        'raises the changed event
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' This reports only conv or value being replaced; edits made on the nested
            ' DEFIELDCONTROL raise that object's event, not this one.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

#End Region


End Namespace
