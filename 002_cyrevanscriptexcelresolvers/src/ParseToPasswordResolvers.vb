' Script element resolvers for spreadsheet objects, exported through MEF as IElementResolver,
' where each class registers one action in InitializeMetadata. ParseResolver applies to a range
' and forwards zero, one or two converted parameters to a late-bound Parse call on that range,
' wrapping the return as an object result. The five workbook resolvers each read a property of the
' same name from the workbook through late binding and wrap it as a string, boolean or integer
' result. The Password resolver can also assign that property when the accessor is setting a
' value. In every action, CanHandle only checks the type id of the preceding element's result, and
' Execute relies on that check by reading prev.result.Obj and marking the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute from System.ComponentModel.Composition puts this class among the
''' IElementResolver exports a MEF catalog offers; without it composition would not supply this
''' resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ParseResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Name, SubjectTypeIds and ResultTypeIds describe the resolver to its callers: it takes a
    ''' range as subject and produces an object-typed result, the same pair the action passes to its
    ''' base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Parse"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id lets other code refer to this resolver's key without an instance; TypeId
    ''' returns the same value, so the shared and instance keys always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.parse"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' ImageKeys returns a lowercase key that matches Name, following the same pattern every
    ''' resolver in this file uses.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "parse"
        End Get
    End Property

    ''' <summary>
    ''' The two object-typed parameter descriptors are attached in order, ParseLine then
    ''' Destination, before the action is added to _actions, so the registered action already
    ''' carries both.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_range_parse As New action_range_parse(0)
        Dim _parseLine As New ElementResolverParameter("ParseLine", ObjectType.Id, False)
        _action_range_parse.Add(_parseLine)

        Dim _destination As New ElementResolverParameter("Destination", ObjectType.Id, False)
        _action_range_parse.Add(_destination)
        Me._actions.Add(_action_range_parse)
    End Sub

    ''' <summary>
    ''' Nested action that does the work: the outer resolver only holds metadata and an instance of
    ''' this class in _actions.
    ''' </summary>
    Public Class action_range_parse
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' The only test is the type id of the previous element's result; the parameter count is
        ''' not checked, so calls with any number of parameters pass. accessor.prev.result is
        ''' dereferenced directly, so a preceding element is required.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The branch is chosen by parameter count. For example, with one parameter, param1 is
        ''' converted, Parse(param1) is invoked on the range object, and the return is wrapped. With
        ''' three or more parameters no branch runs, resolved is not set here, and the accessor's
        ''' existing result is returned unchanged.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim _obj As Object = accessor.prev.result.Obj
                ' _obj is declared as Object, so Parse is bound at run time; a missing member or
                ' unsuitable arguments raise at this call rather than at compile time.
                Dim _result As Object = _obj.[Parse]()
                ' The return is wrapped as an object-typed result whatever its runtime type, which
                ' keeps it consistent with ResultTypeIds.
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim _obj As Object = accessor.prev.result.Obj
                ' Each raw accessor parameter goes through ParseAccessorParam before the call, so
                ' Parse receives converted values rather than the accessor's own parameter
                ' objects.
                Dim _param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _result As Object = _obj.[Parse](_param1)
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim _obj As Object = accessor.prev.result.Obj
                Dim _param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' param2 is converted after param1, and both are passed in the same positions they
                ' hold on the accessor.
                Dim _param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _result As Object = _obj.[Parse](_param1, _param2)
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Workbook-subject resolver that yields a string; it has one read-only action whose base key is
''' "workbook".
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PasswordEncryptionAlgorithmResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PasswordEncryptionAlgorithm"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.passwordencryptionalgorithm"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "passwordencryptionalgorithm"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim _action_workbook_passwordencryptionalgorithm As New action_workbook_passwordencryptionalgorithm(0)
        Me._actions.Add(_action_workbook_passwordencryptionalgorithm)
    End Sub

    Public Class action_workbook_passwordencryptionalgorithm
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Accepts any element whose previous result is a workbook; the same check appears in every
        ''' workbook action below.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _value As Object = accessor.prev.result.Obj
            ' The property is read through late binding on the workbook object, so the member is
            ' looked up at run time.
            Dim _result As Object = _value.PasswordEncryptionAlgorithm
            ' CStr converts whatever the property returned to String before wrapping; a value that
            ' cannot convert raises InvalidCastException here.
            accessor.result = StringType.Result(CStr(_result))
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Workbook-subject resolver with a boolean result type; it reads only and never assigns the
''' property.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PasswordEncryptionFilePropertiesResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PasswordEncryptionFileProperties"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.passwordencryptionfileproperties"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "passwordencryptionfileproperties"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim _action_workbook_passwordencryptionfileproperties As New action_workbook_passwordencryptionfileproperties(0)
        Me._actions.Add(_action_workbook_passwordencryptionfileproperties)

    End Sub

    Public Class action_workbook_passwordencryptionfileproperties
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _value As Object = accessor.prev.result.Obj
            ' The property is read late-bound, as in the other workbook actions.
            Dim _result As Object = _value.PasswordEncryptionFileProperties
            ' The raw late-bound value is handed to BooleanType.Result without a cast, unlike the
            ' string resolvers, which apply CStr first.
            accessor.result = BooleanType.Result(_result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Workbook-subject resolver with an integer result type, built the same way as the boolean one
''' above.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PasswordEncryptionKeyLengthResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PasswordEncryptionKeyLength"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.passwordencryptionkeylength"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "passwordencryptionkeylength"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim _action_workbook_passwordencryptionkeylength As New action_workbook_passwordencryptionkeylength(0)
        Me._actions.Add(_action_workbook_passwordencryptionkeylength)

    End Sub

    Public Class action_workbook_passwordencryptionkeylength
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _value As Object = accessor.prev.result.Obj
            Dim _result As Object = _value.PasswordEncryptionKeyLength
            ' As with the boolean resolver, the raw object is passed straight to
            ' IntegerType.Result with no CStr or other conversion in this method.
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Workbook-subject resolver that yields a string, with the same read-and-CStr path as the
''' algorithm resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PasswordEncryptionProviderResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PasswordEncryptionProvider"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.passwordencryptionprovider"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "passwordencryptionprovider"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim _action_workbook_passwordencryptionprovider As New action_workbook_passwordencryptionprovider(0)
        Me._actions.Add(_action_workbook_passwordencryptionprovider)
    End Sub

    Public Class action_workbook_passwordencryptionprovider
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _value As Object = accessor.prev.result.Obj
            Dim _result As Object = _value.PasswordEncryptionProvider
            ' The same CStr conversion is applied before wrapping, so a non-convertible value
            ' fails here rather than inside StringType.Result.
            accessor.result = StringType.Result(CStr(_result))
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' The only resolver in this file whose action both reads and writes its property, selected per
''' call by accessor.isSettingValue.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PasswordResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Password"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.password"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "password"
        End Get
    End Property
    ''' <summary>
    ''' Registers a single action; the same action handles both assignment and reading, so no
    ''' separate setter action exists.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_workbook_password As New action_workbook_password(0)
        Me._actions.Add(_action_workbook_password)
    End Sub

    Public Class action_workbook_password
        Inherits ElementResolverAction
        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The setter path is taken only when isSettingValue is true; otherwise the property is
            ' read and converted with CStr, as in the other string resolvers.
            If accessor.isSettingValue Then
                ' The incoming value's StrVal passes through UndoubleQuotes before assignment, so
                ' the stored password is the processed text, not the raw StrVal.
                Dim _newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim _value As Object = accessor.prev.result.Obj
                ' The assignment is late-bound on the workbook object, so a missing or read-only
                ' Password member fails at run time here.
                _value.Password = _newValue
                ' After an assignment, the result stays the previous element's result (the
                ' workbook) instead of the new string, so the expression still evaluates to that
                ' workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _value As Object = accessor.prev.result.Obj
                Dim _result As Object = _value.Password
                accessor.result = StringType.Result(CStr(_result))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
