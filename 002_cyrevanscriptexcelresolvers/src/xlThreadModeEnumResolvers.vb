' Exposes the thread-mode enumeration to the script engine as MEF-exported IElementResolver
' classes. XlThreadModeResolver turns an ExcelType subject into a Result carrying only
' ExcelXlThreadModeType.Id. The Automatic and Manual resolvers take that type as their subject and
' return the fixed integers 0 and 1. Each class registers one nested action_noparam that accepts
' only zero-parameter accessors; its Execute stores the result on the accessor, sets resolved and
' returns the stored result.
Imports cyrevan.script.common

''' <summary>
''' Exported for MEF discovery under the IElementResolver contract.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThreadModeAutomaticResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action tagged Constants, as for both member resolvers in this file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThreadModeAutomatic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the thread-mode type and the result is an integer; both must match the nested
    ''' action's base constructor arguments.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThreadModeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The parent prefix excel.xlthreadmode plus the lowercased Name; TypeId returns the same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlthreadmode.xlthreadmodeautomatic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Arguments: the action name, the attributes, the subject type id and the result type
            ' id, matching the properties above.
            MyBase.New("noparam",
                attributes,
                ExcelXlThreadModeType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter makes CanHandle return False, so xlThreadModeAutomatic(1) is declined
            ' by this action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Automatic resolves to the integer 0; the value ignores scope and context.
            Dim constResult As Result = IntegerType.Result(0)
            ' The result is stored on the accessor and flagged resolved before returning, so both
            ' views of the result agree.
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same shape as the Automatic resolver; only Name, Id and the constant differ.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThreadModeManualResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThreadModeManual"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThreadModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlthreadmode.xlthreadmodemanual"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelXlThreadModeType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Manual resolves to 1, one above Automatic's 0.
            Dim constResult As Result = IntegerType.Result(1)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Enum-type resolver: maps an ExcelType subject to a result typed ExcelXlThreadModeType.Id, which
''' is the subject type of both member resolvers above.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class XlThreadModeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.None rather than Constants, since it yields a type, not an
        ' integer.
        Dim noParamAction As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlThreadMode"
        End Get
    End Property

    ''' <summary>
    ''' The result type and the subject are the reverse of a member's pairing.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlThreadModeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' excel.xlthreadmode prefixes both member Ids above.
            Return "excel.xlthreadmode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Its own image key, xlthreadmode, rather than constant.
            Return "xlthreadmode"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelType.Id,
                ExcelXlThreadModeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accessors only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' An empty Result with only TypeId set, carrying the thread-mode type id and no value.
            Dim typedResult As Result = New Result()
            typedResult.TypeId = ExcelXlThreadModeType.Id
            accessor.result = typedResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
