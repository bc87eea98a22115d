' Exposes four Bessel functions of Excel's WorksheetFunction object to the script engine as
' element resolvers, one exported class per function. Each resolver registers a single action with
' two arguments, Arg1 and Arg2, both typed ObjectType, so the metadata places no type constraint
' on them. When the previous step produced a WorksheetFunction object, Execute parses both raw
' arguments with ScriptUtils.ParseAccessorParam, calls the matching function on that object, wraps
' the returned value as a DoubleType result and marks the step resolved. The four classes differ
' only in name, id, image key and which function Execute calls.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports UIA.Extensions

''' <summary>
''' Export makes this class visible to a container importing IElementResolver, alongside the other
''' Bessel resolvers below.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BesselIResolver
    Inherits AbstractExcelResolver
#Region "Implementation"

    ''' <summary>
    ''' Adds the arguments as Arg1 and then Arg2. Execute maps accessor.param1 to the first and
    ''' param2 to the second, so the Add order fixes the argument order Excel receives.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_besseli(0)

        Dim param0 = New ElementResolverParameter("Arg1", ObjectType.Id, false)
        action.Add(param0)

        Dim param1 = New ElementResolverParameter("Arg2", ObjectType.Id, false)
        action.Add(param1)


        Me._actions.Add(action)
    End Sub
#End Region

#Region "Metadata"
    ''' <inheritdoc/>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BesselI"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the WorksheetFunction object itself. CanHandle tests this same id.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The Double result must agree with the result id passed to the action constructor and
            ' with the DoubleType.Result wrapper in Execute.
            Return DoubleType.Id
        End Get
    End Property

    '''<summary>
    ''' 获取解析器ID
    '''</summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' Id, Name and ImageKeys all come from the one function name in different forms:
            ' "excel.besseli", "BesselI" and "besseli".
            Return "excel.besseli"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "besseli"
        End Get
    End Property
#End Region

#Region "Action"
    '''<summary>
    ''' action Excel.WorksheetFunction.BesselI method access (Microsoft Excel 14.0 Object Library)
    '''</summary>
    Public Class action_worksheetfunction_besseli
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the group name "worksheetfunction", unlike the "connectorformat" group of the
            ' connector resolvers.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <inheritdoc/>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Example: directly after a step that yields the WorksheetFunction object, the ids
            ' match and this returns True. After a step yielding a Double, such as another Bessel
            ' call, it returns False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
        ''' <inheritdoc/>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Parses both arguments the same way whatever they hold. No numeric conversion happens
            ' here before they are passed on.
            Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)


            ' If Excel rejects the arguments, this call throws. The assignments after it are then
            ' skipped, leaving accessor.result and resolved as they were.
            Dim v = subject.BesselI(param0, param1)


            ' DoubleType.Result wraps whatever value the call returned.
            accessor.result = DoubleType.Result(v)

            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
''' <summary>
''' Returns the Bessel function. Related to Bessel's modified function.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BesselJResolver
    Inherits AbstractExcelResolver
#Region "Implementation"

    Protected Overrides Sub InitializeMetadata()
        ' Same two-argument action shape as BesselIResolver. Only the nested action class and the
        ' function it calls differ.
        Dim action = New action_worksheetfunction_besselj(0)

        Dim param0 = New ElementResolverParameter("Arg1", ObjectType.Id, false)
        action.Add(param0)

        Dim param1 = New ElementResolverParameter("Arg2", ObjectType.Id, false)
        action.Add(param1)


        Me._actions.Add(action)
    End Sub
#End Region

#Region "Metadata"
    ''' <inheritdoc/>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BesselJ"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    '''<summary>
    ''' 获取解析器ID
    '''</summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' Shares the "excel." prefix with the other resolver ids here, followed by the
            ' lower-case function name.
            Return "excel.besselj"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "besselj"
        End Get
    End Property
#End Region

#Region "Action"
    '''<summary>
    ''' action Excel.WorksheetFunction.BesselJ method access (Microsoft Excel 14.0 Object Library)
    '''</summary>
    Public Class action_worksheetfunction_besselj
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <inheritdoc/>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a WorksheetFunction subject, so a BesselJ step cannot directly follow
            ' one that produced a number.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
        ''' <inheritdoc/>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)


            ' Arguments go to BesselJ in the order param0, param1, which is the Arg1, Arg2 order
            ' registered in InitializeMetadata.
            Dim v = subject.BesselJ(param0, param1)


            accessor.result = DoubleType.Result(v)

            accessor.resolved = True

            ' Returns the same wrapped Double that was stored on the accessor.
            Return accessor.result
        End Function
    End Class
#End Region
End Class
''' <summary>
''' Returns the modified Bessel function, which is equivalent to the Bessel functions evaluated for purely imaginary arguments.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BesselKResolver
    Inherits AbstractExcelResolver
#Region "Implementation"

    Protected Overrides Sub InitializeMetadata()
        ' Builds the BesselK action with attributes 0 and the two ObjectType arguments before
        ' adding it to _actions.
        Dim action = New action_worksheetfunction_besselk(0)

        Dim param0 = New ElementResolverParameter("Arg1", ObjectType.Id, false)
        action.Add(param0)

        Dim param1 = New ElementResolverParameter("Arg2", ObjectType.Id, false)
        action.Add(param1)


        Me._actions.Add(action)
    End Sub
#End Region

#Region "Metadata"
    ''' <inheritdoc/>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BesselK"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject type is the WorksheetFunction object, as for the other three resolvers
            ' in this group.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    '''<summary>
    ''' 获取解析器ID
    '''</summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.besselk"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "besselk"
        End Get
    End Property
#End Region

#Region "Action"
    '''<summary>
    ''' action Excel.WorksheetFunction.BesselK method access (Microsoft Excel 14.0 Object Library)
    '''</summary>
    Public Class action_worksheetfunction_besselk
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the WorksheetFunction subject id and the Double result id in the same order
            ' as the metadata properties.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <inheritdoc/>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
        ''' <inheritdoc/>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)


            ' Calls BesselK with the two parsed arguments. Its return goes straight into the
            ' Double wrapper below.
            Dim v = subject.BesselK(param0, param1)


            accessor.result = DoubleType.Result(v)

            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
''' <summary>
''' Returns the Bessel function, which is also called the Weber function or the Neumann function.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BesselYResolver
    Inherits AbstractExcelResolver
#Region "Implementation"

    Protected Overrides Sub InitializeMetadata()
        ' The two parameters stay in Arg1, Arg2 order so that they line up with param1 and param2
        ' in Execute.
        Dim action = New action_worksheetfunction_bessely(0)

        Dim param0 = New ElementResolverParameter("Arg1", ObjectType.Id, false)
        action.Add(param0)

        Dim param1 = New ElementResolverParameter("Arg2", ObjectType.Id, false)
        action.Add(param1)


        Me._actions.Add(action)
    End Sub
#End Region

#Region "Metadata"
    ''' <inheritdoc/>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BesselY"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    '''<summary>
    ''' 获取解析器ID
    '''</summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this id, and it must stay distinct from the other resolver ids here
            ' for each function to have its own key.
            Return "excel.bessely"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bessely"
        End Get
    End Property
#End Region

#Region "Action"
    '''<summary>
    ''' action Excel.WorksheetFunction.BesselY method access (Microsoft Excel 14.0 Object Library)
    '''</summary>
    Public Class action_worksheetfunction_bessely
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <inheritdoc/>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only when the previous step's result carries the WorksheetFunction type id.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
        ''' <inheritdoc/>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)


            ' Calls BesselY. If it throws, the result and resolved flag are left unassigned by
            ' this method.
            Dim v = subject.BesselY(param0, param1)


            accessor.result = DoubleType.Result(v)

            accessor.resolved = True

            ' The result was already stored on the accessor above, so returning it here only hands
            ' back the same object.
            Return accessor.result
        End Function
    End Class
#End Region
End Class
