' Defines serializable data types and completion types for an XML web service: a file record, a
' DbParameter base with a SqlParameter subclass, enums for data and file kinds, and nineteen
' completed-event argument classes, each paired with a handler delegate of the same name. Each
' argument class stores the results array it is built with. Its Result property calls
' RaiseExceptionIfNecessary before returning element 0, so reading Result after a failed or
' cancelled call throws. DbType, ParameterDirection, DataRowVersion, SqlDbType, SqlCompareOptions
' and MarshalByRefObject are declared in this namespace, so code here binds to these local types
' rather than to framework types of the same names.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost
    
    ''' <summary>
    ''' Holds a file's name, size, timestamps, type, location and raw bytes as a plain serializable
    ''' record. XmlType puts the type in the namespace named by the attribute, so changing that
    ''' namespace stops the XML from matching what the service reads and writes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class FileInformation
        Inherits Object
        
        ''' <summary>
        ''' Left as Nothing until assigned; the class has no constructor that fills any field.
        ''' </summary>
        Private nameField As String
        
        ''' <summary>
        ''' Held as Long, so sizes past the Integer limit of 2,147,483,647 bytes still fit; nothing
        ''' checks that the value is non-negative or matches the length of FileContent.
        ''' </summary>
        Private sizeField As Long
        
        ''' <summary>
        ''' Date is a value type, so this field is never Nothing; an unassigned value reads as
        ''' Date.MinValue (midnight, 1 January of year 1).
        ''' </summary>
        Private creadedDateField As Date
        
        ''' <summary>
        ''' Same value-type default as the creation date: it is Date.MinValue until it is set.
        ''' </summary>
        Private lastModifiedField As Date
        
        Private lastAccessField As Date
        
        ''' <summary>
        ''' A free-form string; nothing here links it to the FileExtensions enum declared in this
        ''' namespace.
        ''' </summary>
        Private fileTypeField As String
        
        Private fileLocationField As String
        
        ''' <summary>
        ''' May be Nothing. When it is set, the attribute on FileContent makes the serializer write
        ''' it as base64 text, which grows it by about a third (every 3 bytes become 4 characters).
        ''' </summary>
        Private fileContentField() As Byte
        
        '''<remarks/>
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                ' The name is stored exactly as given, with no trimming or null check.
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Size() As Long
            Get
                Return Me.sizeField
            End Get
            Set
                ' Accepts any Long, including negative values.
                Me.sizeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreadedDate() As Date
            Get
                ' The public property name CreadedDate is what the serializer uses as the element
                ' name, so renaming the property changes the XML it reads and writes.
                Return Me.creadedDateField
            End Get
            Set
                Me.creadedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LastModified() As Date
            Get
                Return Me.lastModifiedField
            End Get
            Set
                Me.lastModifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LastAccess() As Date
            Get
                Return Me.lastAccessField
            End Get
            Set
                Me.lastAccessField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FileType() As String
            Get
                Return Me.fileTypeField
            End Get
            Set
                ' No normalisation is done, so values such as "JPG" and "jpg" stay distinct.
                Me.fileTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FileLocation() As String
            Get
                Return Me.fileLocationField
            End Get
            Set
                ' The location is kept verbatim, with no path validation or normalisation.
                Me.fileLocationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property FileContent() As Byte()
            Get
                ' Returns the array held in the field, not a copy, so a caller that edits the
                ' returned bytes also changes this object's content.
                Return Me.fileContentField
            End Get
            Set
                ' Keeps the caller's array reference, so later changes the caller makes to that
                ' array show through FileContent and are serialized with it.
                Me.fileContentField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SqlParameter)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DbParameter))>  _
    Public MustInherit Class MarshalByRefObject
        
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SqlParameter))>  _
    Public MustInherit Class DbParameter
        Inherits MarshalByRefObject
        
        ''' <summary>
        ''' This is the DbType enum declared in this namespace, not the framework one; its zero
        ''' default is AnsiString.
        ''' </summary>
        Private dbTypeField As DbType
        
        ''' <summary>
        ''' The Input initialiser matches DefaultValue(0) on Direction. The serializer leaves out a
        ''' value equal to that default, so this initialiser is what a reader gets back when the
        ''' element is absent.
        ''' </summary>
        Private directionField As ParameterDirection = ParameterDirection.Input
        
        ''' <summary>
        ''' False until it is set; no DefaultValue is declared, so the serializer writes this value
        ''' every time.
        ''' </summary>
        Private isNullableField As Boolean
        
        ''' <summary>
        ''' Starts as an empty string to match DefaultValue("") on ParameterName, so an empty name
        ''' is left out of the XML and comes back as "" rather than Nothing.
        ''' </summary>
        Private parameterNameField As String = ""
        
        ''' <summary>
        ''' Zero until it is set, and no range check applies.
        ''' </summary>
        Private sizeField As Integer
        
        ''' <summary>
        ''' Uses the same empty-string initialiser and DefaultValue pairing as parameterNameField,
        ''' here for SourceColumn.
        ''' </summary>
        Private sourceColumnField As String = ""
        
        ''' <summary>
        ''' The explicit False equals both the Boolean default and DefaultValue(false) on
        ''' SourceColumnNullMapping.
        ''' </summary>
        Private sourceColumnNullMappingField As Boolean = False
        
        ''' <summary>
        ''' Current is value 1 of the local DataRowVersion enum, which is why SourceVersion declares
        ''' DefaultValue(1). If only one of the two changed, for example the initialiser to Original
        ''' (0), a Current value would be left out of the XML and read back as Original.
        ''' </summary>
        Private sourceVersionField As DataRowVersion = DataRowVersion.Current
        
        ''' <summary>
        ''' Holds any object or Nothing; nothing here checks that it agrees with DbType.
        ''' </summary>
        Private valueField As Object
        
        '''<remarks/>
        Public Property DbType() As DbType
            Get
                Return Me.dbTypeField
            End Get
            Set
                Me.dbTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.ComponentModel.DefaultValueAttribute(0)>  _
        Public Property Direction() As ParameterDirection
            Get
                ' Returns Input unless something has assigned another value.
                Return Me.directionField
            End Get
            Set
                ' Any integer cast to ParameterDirection is accepted, including values outside the
                ' named range of 0 to 3.
                Me.directionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IsNullable() As Boolean
            Get
                Return Me.isNullableField
            End Get
            Set
                Me.isNullableField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.ComponentModel.DefaultValueAttribute("")>  _
        Public Property ParameterName() As String
            Get
                Return Me.parameterNameField
            End Get
            Set
                ' Assigning Nothing replaces the empty-string default with Nothing, which the
                ' serializer no longer treats as the default.
                Me.parameterNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Size() As Integer
            Get
                Return Me.sizeField
            End Get
            Set
                Me.sizeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.ComponentModel.DefaultValueAttribute("")>  _
        Public Property SourceColumn() As String
            Get
                Return Me.sourceColumnField
            End Get
            Set
                ' Stored as given; no check ties it to an actual column.
                Me.sourceColumnField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.ComponentModel.DefaultValueAttribute(false)>  _
        Public Property SourceColumnNullMapping() As Boolean
            Get
                Return Me.sourceColumnNullMappingField
            End Get
            Set
                Me.sourceColumnNullMappingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.ComponentModel.DefaultValueAttribute(1)>  _
        Public Property SourceVersion() As DataRowVersion
            Get
                Return Me.sourceVersionField
            End Get
            Set
                ' Like Direction, this accepts unnamed enum values, since enum properties take any
                ' value of the underlying integer type.
                Me.sourceVersionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Value() As Object
            Get
                ' Returned exactly as stored, so callers cast it themselves.
                Return Me.valueField
            End Get
            Set
                ' No conversion against DbType happens here, so Value and DbType can disagree.
                Me.valueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SqlParameter
        Inherits DbParameter
        
        ''' <summary>
        ''' SqlCompareOptions is a Flags enum, so values combine: IgnoreCase (2) Or IgnoreWidth (16)
        ''' gives 18. The field's zero default matches no named member, because None is 1.
        ''' </summary>
        Private compareInfoField As SqlCompareOptions
        
        ''' <summary>
        ''' This string and the two after it stay Nothing until they are set; unlike the DbParameter
        ''' strings, they have no empty-string initialiser or DefaultValue.
        ''' </summary>
        Private xmlSchemaCollectionDatabaseField As String
        
        Private xmlSchemaCollectionOwningSchemaField As String
        
        Private xmlSchemaCollectionNameField As String
        
        ''' <summary>
        ''' Zero until it is assigned; nothing checks it against real locale identifiers.
        ''' </summary>
        Private localeIdField As Integer
        
        ''' <summary>
        ''' The 0 initialiser matches the Byte-typed DefaultValue on Precision, so a zero precision
        ''' is left out of the XML and comes back as 0; the Byte type limits it to 0 to 255.
        ''' </summary>
        Private precisionField As Byte = 0
        
        ''' <summary>
        ''' Uses the same default pairing as precisionField, applied to Scale.
        ''' </summary>
        Private scaleField As Byte = 0
        
        ''' <summary>
        ''' This is the SqlDbType enum declared in this namespace; its zero default is BigInt.
        ''' Nothing links it to the DbType inherited from DbParameter.
        ''' </summary>
        Private sqlDbTypeField As SqlDbType
        
        ''' <summary>
        ''' Held separately from the inherited Value; setting one leaves the other unchanged.
        ''' </summary>
        Private sqlValueField As Object
        
        Private udtTypeNameField As String
        
        ''' <summary>
        ''' Zero until it is assigned, with no bounds check against Size or the value's length.
        ''' </summary>
        Private offsetField As Integer
        
        '''<remarks/>
        Public Property CompareInfo() As SqlCompareOptions
            Get
                Return Me.compareInfoField
            End Get
            Set
                ' The value is stored as its combined integer; for example, IgnoreCase Or
                ' IgnoreKanaType is kept as 10.
                Me.compareInfoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property XmlSchemaCollectionDatabase() As String
            Get
                Return Me.xmlSchemaCollectionDatabaseField
            End Get
            Set
                Me.xmlSchemaCollectionDatabaseField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property XmlSchemaCollectionOwningSchema() As String
            Get
                Return Me.xmlSchemaCollectionOwningSchemaField
            End Get
            Set
                Me.xmlSchemaCollectionOwningSchemaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property XmlSchemaCollectionName() As String
            Get
                Return Me.xmlSchemaCollectionNameField
            End Get
            Set
                Me.xmlSchemaCollectionNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LocaleId() As Integer
            Get
                Return Me.localeIdField
            End Get
            Set
                Me.localeIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.ComponentModel.DefaultValueAttribute(GetType(Byte), "0")>  _
        Public Property Precision() As Byte
            Get
                Return Me.precisionField
            End Get
            Set
                ' The Byte parameter means out-of-range numbers fail in the caller's conversion
                ' before they reach this setter.
                Me.precisionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.ComponentModel.DefaultValueAttribute(GetType(Byte), "0")>  _
        Public Property Scale() As Byte
            Get
                Return Me.scaleField
            End Get
            Set
                Me.scaleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SqlDbType() As SqlDbType
            Get
                Return Me.sqlDbTypeField
            End Get
            Set
                ' Stored without checking that it fits the inherited DbType or the current Value.
                Me.sqlDbTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SqlValue() As Object
            Get
                Return Me.sqlValueField
            End Get
            Set
                ' The setter does not touch the inherited Value, so callers that need both must
                ' set both.
                Me.sqlValueField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UdtTypeName() As String
            Get
                Return Me.udtTypeNameField
            End Get
            Set
                Me.udtTypeNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Offset() As Integer
            Get
                Return Me.offsetField
            End Get
            Set
                Me.offsetField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteSqlCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reference passed to the constructor; Result reads only element 0, so any
        ''' further elements are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds these objects. The base constructor records
        ''' the error, the cancel flag and the caller's state object, which
        ''' RaiseExceptionIfNecessary checks later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws before any cast. A cancelled call raises InvalidOperationException, and a
                ' failed call raises TargetInvocationException wrapping Error, so results is not
                ' read in either case.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Integer follows VB conversion rules: a boxed 5 gives 5, and
                ' Nothing in element 0 gives 0 rather than an exception. A Nothing or empty
                ' results array throws here instead.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteScalarCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The constructor has the same shape in every argument class here; only the type of Result
        ''' differs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 without any cast, so the caller gets whatever runtime type the
                ' response produced, or Nothing, and must convert it.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataSetPageNoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The results array is kept as passed; it is not inspected until Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Reading Result in a handler while Error is set throws, so handlers check Error
                ' and Cancelled before reading it.
                Me.RaiseExceptionIfNecessary
                ' The cast passes Nothing through as Nothing and throws InvalidCastException if
                ' element 0 holds something other than a DataSet.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataSetPageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored without a copy, so changing the passed array after construction changes what
            ' Result returns.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Has the same DataSet cast as GetDataSetPageNoCompletedEventArgs; the two classes
                ' differ only in name and in their paired delegate.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataSetTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Only the array reference is kept, so building this object costs no more for a large
            ' DataSet than for a small one.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Each read returns the same DataSet instance, so changes a handler makes to it
                ' are seen by later reads of Result.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataSetSqlCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The userState given to the base constructor comes back unchanged as UserState, which
            ' lets a handler tell overlapping calls apart.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Has the same DataSet cast as the other DataSet results; a Nothing element comes
                ' back as Nothing without error.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteSPCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the same array reference as the other argument classes, with no validation of
            ' its length.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Boolean conversion of Nothing gives False, so a missing value reads the same as
                ' an explicit False; a boxed nonzero number converts to True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateSPDataSetColCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Cancellation is recorded here and checked in Result before the cast.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Once Cancelled is True this throws, so even a DataSet present in results cannot
                ' be reached through Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateSPDataSetTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the results array; the DataSet inside it is not copied here.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The returned DataSet may be Nothing, so callers test for it before reading
                ' Tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CommonManipulateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The exception given here is stored by the base class and rethrown, wrapped, only
            ' when Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' With Boolean conversion, Nothing in element 0 reads as False, which looks the
                ' same as a reported False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DirectoryExistsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Takes the same four constructor arguments, in the same order, as every other
            ' argument class here.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A False here is a returned value; a failure of the call surfaces on the line
                ' above as an exception instead.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FileExistsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The state object passed in is exposed as UserState even when Result would throw.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Uses the same Boolean conversion and exception behaviour as
                ' DirectoryExistsCompletedEventArgs.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class BrowseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference; element 0 is expected to hold the file records as an
            ' array.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As FileInformation()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts to an array of the FileInformation class declared in this namespace.
                ' Nothing and an empty array both pass through, so callers check for Nothing
                ' before taking Length.
                Return CType(Me.results(0),FileInformation())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference as given, with no check on its contents.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the byte array itself, not a copy, so callers that change it also change
                ' what later reads of Result return.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UploadFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array without inspecting it; any problem with element 0 shows up only
            ' when Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Gives False both for an explicit False and for Nothing in element 0.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the same array reference as the other argument classes.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Checks for error or cancellation before converting, so a failed call throws
                ' rather than yielding False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SavedFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference; element 0 is not read until Result is called.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Uses the same Boolean conversion as the other Boolean results, so a boxed 1
                ' becomes True and Nothing becomes False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFileContentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the results array for the String conversion in Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' String conversion of Nothing gives Nothing, not an empty string; a non-string
                ' element is converted by VB rules, so a boxed 42 becomes "42".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDatabaseConnectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference unchanged, as the other argument classes do.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Uses the same String conversion as GetFileContentCompletedEventArgs, so callers
                ' comparing the result with "" must also handle Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum SqlDbType
        
        '''<remarks/>
        BigInt = 0
        
        '''<remarks/>
        Binary = 1
        
        '''<remarks/>
        Bit = 2
        
        '''<remarks/>
        [Char] = 3
        
        '''<remarks/>
        DateTime = 4
        
        '''<remarks/>
        [Decimal] = 5
        
        '''<remarks/>
        Float = 6
        
        '''<remarks/>
        Image = 7
        
        '''<remarks/>
        Int = 8
        
        '''<remarks/>
        Money = 9
        
        '''<remarks/>
        NChar = 10
        
        '''<remarks/>
        NText = 11
        
        '''<remarks/>
        NVarChar = 12
        
        '''<remarks/>
        Real = 13
        
        '''<remarks/>
        UniqueIdentifier = 14
        
        '''<remarks/>
        SmallDateTime = 15
        
        '''<remarks/>
        SmallInt = 16
        
        '''<remarks/>
        SmallMoney = 17
        
        '''<remarks/>
        Text = 18
        
        '''<remarks/>
        Timestamp = 19
        
        '''<remarks/>
        TinyInt = 20
        
        '''<remarks/>
        VarBinary = 21
        
        '''<remarks/>
        VarChar = 22
        
        '''<remarks/>
        [Variant] = 23
        
        '''<remarks/>
        Xml = 24
        
        '''<remarks/>
        Udt = 25
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.FlagsAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum SqlCompareOptions
        
        '''<remarks/>
        None = 1
        
        '''<remarks/>
        IgnoreCase = 2
        
        '''<remarks/>
        IgnoreNonSpace = 4
        
        '''<remarks/>
        IgnoreKanaType = 8
        
        '''<remarks/>
        IgnoreWidth = 16
        
        '''<remarks/>
        BinarySort = 32
        
        '''<remarks/>
        BinarySort2 = 64
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum DbType
        
        '''<remarks/>
        AnsiString = 0
        
        '''<remarks/>
        Binary = 1
        
        '''<remarks/>
        [Byte] = 2
        
        '''<remarks/>
        [Boolean] = 3
        
        '''<remarks/>
        Currency = 4
        
        '''<remarks/>
        [Date] = 5
        
        '''<remarks/>
        DateTime = 6
        
        '''<remarks/>
        [Decimal] = 7
        
        '''<remarks/>
        [Double] = 8
        
        '''<remarks/>
        Guid = 9
        
        '''<remarks/>
        Int16 = 10
        
        '''<remarks/>
        Int32 = 11
        
        '''<remarks/>
        Int64 = 12
        
        '''<remarks/>
        [Object] = 13
        
        '''<remarks/>
        [SByte] = 14
        
        '''<remarks/>
        [Single] = 15
        
        '''<remarks/>
        [String] = 16
        
        '''<remarks/>
        Time = 17
        
        '''<remarks/>
        UInt16 = 18
        
        '''<remarks/>
        UInt32 = 19
        
        '''<remarks/>
        UInt64 = 20
        
        '''<remarks/>
        VarNumeric = 21
        
        '''<remarks/>
        AnsiStringFixedLength = 22
        
        '''<remarks/>
        StringFixedLength = 23
        
        '''<remarks/>
        Xml = 24
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum DataRowVersion
        
        '''<remarks/>
        Original = 0
        
        '''<remarks/>
        Current = 1
        
        '''<remarks/>
        Proposed = 2
        
        '''<remarks/>
        [Default] = 3
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum ParameterDirection
        
        '''<remarks/>
        Input = 0
        
        '''<remarks/>
        Output = 1
        
        '''<remarks/>
        InputOutput = 2
        
        '''<remarks/>
        ReturnValue = 3
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum FileExtensions
        
        '''<remarks/>
        htm = 0
        
        '''<remarks/>
        html = 1
        
        '''<remarks/>
        asp = 2
        
        '''<remarks/>
        aspx = 3
        
        '''<remarks/>
        jpg = 4
        
        '''<remarks/>
        gif = 5
        
        '''<remarks/>
        dll = 6
        
        '''<remarks/>
        exe = 7
        
        '''<remarks/>
        xml = 8
        
        '''<remarks/>
        xsn = 9
        
        '''<remarks/>
        all = 10
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub ExecuteSqlCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteSqlCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub ExecuteScalarCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteScalarCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub GetDataSetPageNoCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataSetPageNoCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub GetDataSetPageCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataSetPageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub GetDataSetTableCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataSetTableCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub GetDataSetSqlCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataSetSqlCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub ExecuteSPCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteSPCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub CreateSPDataSetColCompletedEventHandler(ByVal sender As Object, ByVal e As CreateSPDataSetColCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub CreateSPDataSetTableCompletedEventHandler(ByVal sender As Object, ByVal e As CreateSPDataSetTableCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub CommonManipulateCompletedEventHandler(ByVal sender As Object, ByVal e As CommonManipulateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub DirectoryExistsCompletedEventHandler(ByVal sender As Object, ByVal e As DirectoryExistsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub FileExistsCompletedEventHandler(ByVal sender As Object, ByVal e As FileExistsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub BrowseCompletedEventHandler(ByVal sender As Object, ByVal e As BrowseCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub GetFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub UploadFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub DeleteFileCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteFileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub SavedFileCompletedEventHandler(ByVal sender As Object, ByVal e As SavedFileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub GetFileContentCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileContentCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.312")>  _
    Public Delegate Sub GetDatabaseConnectCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatabaseConnectCompletedEventArgs)
    
End Namespace
