Imports System.ComponentModel
Imports System.Management

Partial Public Class ProgramGroup
    Inherits System.ComponentModel.Component

    ' Summary>
    ' ManagementSystemProperties provides strongly typed access to System Properties contained in 
    '   every WMI class.
    ' </summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        ''' <summary>
        ''' Holds a reference to the same object the outer wrapper reads. Values reflect that
        ''' object each time they are read, not a snapshot taken at construction.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub

        ' Summary>
        ' Property returning an integer containing the property origin in 
        '   the class hierarchy.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' A null value converted with CType to Integer becomes 0 rather than failing.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        ' Summary>
        ' Property returning the name of the class or derivation from which 
        '   a particular property or a method came.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' This is the same __CLASS value the outer class check and ManagementClassName
                ' read.
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        ' Summary>
        ' Property returning the name of the parent class used to create 
        '   another class.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        ' Summary>
        ' Property returning the name of the top-level class from which 
        '   this class was derived.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        ' Summary>
        ' Property returning the WMI object path of a WMI Object.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        ' Summary>
        ' Property returning the number of properties of a WMI object.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' As with GENUS, a null count converts to 0 instead of raising an error.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        ' Summary>
        ' Property returning an array of the names of all the classes, up to but 
        '   not including the SUPERCLASS, from which this class inherits its properties.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The outer class check walks this same array. The cast requires the stored
                ' value to be a string array or null; a null value returns Nothing.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        ' Summary>
        ' Property returning the server from which a particular instance of a 
        '   WMI object was created.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        ' Summary>
        ' Property returning the namespace from which a particular instance was 
        '   generated.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        ' Summary>
        ' Property returning the full WMI path of the instance.
        ' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                ' __PATH is filled only for locatable objects, which is why the static queries
                ' set EnsureLocatable. Embedded objects usually return Nothing here.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
