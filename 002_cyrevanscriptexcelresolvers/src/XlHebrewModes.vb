' Exposes a group of named integer constants to scripts. XlHebrewModesResolver takes an Excel
' subject and returns an empty Result tagged with ExcelXlHebrewModesType.Id. The four member
' resolvers each list that same type id as their SubjectTypeIds, and each returns one fixed
' integer. Every class is exported to MEF as an IElementResolver and registers one nested action
' in InitializeMetadata. That action accepts an access only when it has zero parameters; it then
' stores its Result on the accessor, sets resolved and returns the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Member resolver whose action yields the integer 0. Its subject type is the group type produced
''' by XlHebrewModesResolver, so it applies only to that placeholder Result.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHebrewFullScriptResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Registers the single action with HasNoParam, whereas the group resolver further down passes
    ''' None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHebrewFullScript"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHebrewModesType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Id is Shared, so it can be read without an instance. Its dotted form nests this member
    ''' under the group id excel.xlhebrewmodes.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhebrewmodes.xlhebrewfullscript"
        End Get
    End Property

    ''' <summary>
    ''' VB names are case-insensitive, so XlHebrewFullScriptResolver names this same class, and
    ''' TypeId returns the Shared Id above.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHebrewFullScriptResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every member resolver in these files uses the key "constant"; the group resolvers
            ' use their own key instead.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the action name, attributes, subject type id and
            ' result type id in that order. These must agree with the outer class's SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlHebrewModesType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Claims only bare references. An access carrying any parameter gets False, so this action
        ''' does not handle it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The resolver, scope and context arguments are not used, so the outcome depends on
        ''' nothing but the constant below.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            rv = IntegerType.Result(0)

            ' The Result is written to the accessor and resolved is set before returning, so
            ' callers can read the value from either the accessor or the return value.
            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver of the same group whose action yields the integer 3. Apart from its name and id,
''' it is built exactly like the full-script resolver above.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHebrewMixedAuthorizedScriptResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Same registration as the other members: one parameterless action flagged HasNoParam.
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHebrewMixedAuthorizedScript"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHebrewModesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhebrewmodes.xlhebrewmixedauthorizedscript"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHebrewMixedAuthorizedScriptResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlHebrewModesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' For example, an access with no parameters passes CanHandle, then reaches this method and
        ''' gets IntegerType.Result(3).
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            rv = IntegerType.Result(3)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver whose action yields the integer 2. Its subject and result type ids match the
''' other members in this group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHebrewMixedScriptResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHebrewMixedScript"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHebrewModesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhebrewmodes.xlhebrewmixedscript"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHebrewMixedScriptResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlHebrewModesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Returns IntegerType.Result(2) with the accessor marked resolved, whatever the scope or
        ''' context.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            rv = IntegerType.Result(2)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Group resolver that links the Excel root to the members above and below. Its subject is
''' ExcelType.Id and its result type is ExcelXlHebrewModesType.Id, which is the subject type the
''' member resolvers declare.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlHebrewModesResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Passes None rather than HasNoParam; this is the only registration difference from the
        ' member resolvers.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlHebrewModes"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlHebrewModesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhebrewmodes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHebrewModesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses its own image key rather than the "constant" key shared by the members.
            Return "xlhebrewmodes"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result are reversed compared with the members: the input is ExcelType
            ' and the output is the group type.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlHebrewModesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' Builds a Result that holds only a TypeId and no value. Its use is as the subject
            ' whose type the member resolvers match, not as data.
            rv = New Result()
            rv.TypeId = ExcelXlHebrewModesType.Id

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver whose action yields the integer 1. It completes the group of four values: 0, 1,
''' 2 and 3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHebrewPartialScriptResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHebrewPartialScript"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHebrewModesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhebrewmodes.xlhebrewpartialscript"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHebrewPartialScriptResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlHebrewModesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' Fixed value 1. The matching Id ends in xlhebrewpartialscript, under the
            ' excel.xlhebrewmodes prefix.
            rv = IntegerType.Result(1)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
