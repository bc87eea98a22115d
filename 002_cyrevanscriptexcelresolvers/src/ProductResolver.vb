' Makes a "Product" resolver discoverable through MEF composition as an IElementResolver, so that
' script code can call a product operation on an Excel worksheet-function value and get a double
' back. InitializeMetadata builds one nested action with thirty object-typed parameters and
' appends it to the inherited _actions list. The action's CanHandle accepts a call only when the
' element before it in the access chain resolved to the worksheet-function type. The read-only
' property overrides give the resolver a fixed name, type id, subject and result type ids, and
' image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class ProductResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_product
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes the base class the fixed text "worksheetfunction", the caller's attributes
        ''' unchanged, and the worksheet-function and double type ids, which are the same ids the
        ''' outer class reports through SubjectTypeIds and ResultTypeIds.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' The answer depends only on accessor.prev.result.TypeId, and the resolver, scope and
        ''' context arguments are ignored, so a previous element must exist in the chain. For
        ''' example, if the previous element resolved to ExcelWorksheetFunctionType.Id the result is
        ''' True, and if it resolved to DoubleType.Id it is False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    ''' <summary>
    ''' Builds the action's parameter list in a fixed order, so Arg1 is added first and Arg30 last,
    ''' and the Add order is the order the parameters hold on the action. The action is created with
    ''' ResolverActionAttributes.None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim function_worksheetfunction_product As New action_worksheetfunction_product(ResolverActionAttributes.None)
        ' Every parameter is typed ObjectType.Id and takes False as its third argument, so the
        ' thirty parameters differ only in name and position.
        Dim function_worksheetfunction_arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg1)
        Dim function_worksheetfunction_arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg2)
        Dim function_worksheetfunction_arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg3)
        Dim function_worksheetfunction_arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg4)
        Dim function_worksheetfunction_arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg5)
        Dim function_worksheetfunction_arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg6)
        Dim function_worksheetfunction_arg7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg7)
        Dim function_worksheetfunction_arg8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg8)
        Dim function_worksheetfunction_arg9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg9)
        Dim function_worksheetfunction_arg10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg10)
        Dim function_worksheetfunction_arg11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg11)
        Dim function_worksheetfunction_arg12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg12)
        Dim function_worksheetfunction_arg13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg13)
        Dim function_worksheetfunction_arg14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg14)
        Dim function_worksheetfunction_arg15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg15)
        Dim function_worksheetfunction_arg16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg16)
        Dim function_worksheetfunction_arg17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg17)
        Dim function_worksheetfunction_arg18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg18)
        Dim function_worksheetfunction_arg19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg19)
        Dim function_worksheetfunction_arg20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg20)
        Dim function_worksheetfunction_arg21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg21)
        Dim function_worksheetfunction_arg22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg22)
        Dim function_worksheetfunction_arg23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg23)
        Dim function_worksheetfunction_arg24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg24)
        Dim function_worksheetfunction_arg25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg25)
        Dim function_worksheetfunction_arg26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg26)
        Dim function_worksheetfunction_arg27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg27)
        Dim function_worksheetfunction_arg28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg28)
        Dim function_worksheetfunction_arg29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg29)
        Dim function_worksheetfunction_arg30 As New ElementResolverParameter("Arg30", ObjectType.Id, False)
        function_worksheetfunction_product.Add(function_worksheetfunction_arg30)

        ' The action is appended to _actions only after all thirty parameters are attached, and it
        ' is the only action this class adds to that list.
        _actions.Add(function_worksheetfunction_product)

    End Sub

    ''' <summary>
    ''' A fixed text that is separate from the type id "excel.product" defined below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Product"
        End Get
    End Property

    ''' <summary>
    ''' Returns a single id even though the property name is plural, and it matches the subject id
    ''' given to the nested action's constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Matches the DoubleType.Id passed as the nested action's result type, so the resolver and its
    ''' action report the same output type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can read this resolver's id without an instance, while TypeId returns
    ''' the same value from an instance, keeping the two in step.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.product"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns the fixed key "product", which is a single value despite the plural property name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "product"
        End Get
    End Property
End Class
