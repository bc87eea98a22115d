' Three credentials-method constants resolve to the integers 0, 1 and 2, all with the
' credentials-method subject type and an integer result. Each class is exported through MEF, adds
' one Constant action in InitializeMetadata, and accepts only argument-free uses. When accepted,
' Execute wraps the literal in an IntegerType result, writes it to the accessor and flags it
' resolved. The classes share no state; they are linked only by their common subject type id,
' which is the result type of XlCredentialsMethodResolver.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "xlCredentialsMethodIntegrated"
''' <summary>
''' Export makes this resolver discoverable by MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCredentialsMethodIntegratedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action flagged Constant, since Execute reads nothing but its own literal.
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCredentialsMethodIntegrated"
        End Get
    End Property

    ''' <summary>
    ''' The integer result type here and the credentials-method subject type must match the ids
    ''' handed to the nested action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCredentialsMethodType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is the group id excel.xlcredentialsmethod followed by the lowercased constant name;
    ''' TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcredentialsmethod.xlcredentialsmethodintegrated"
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
            MyBase.New("noparam", attributes, ExcelXlCredentialsMethodType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Handles the name only when accessor.Has0Params is true; a use with arguments is not
        ''' accepted by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Yields 0, the lowest of the three values in this file.
            Dim Value As Integer = 0

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            ' result is stored before resolved is flagged, so a resolved accessor always has its
            ' result set.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "xlCredentialsMethodNone"
''' <summary>
''' Same pattern as the integrated-method resolver; only Name, Id and the literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCredentialsMethodNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCredentialsMethodNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCredentialsMethodType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Ids in this file share the prefix excel.xlcredentialsmethod and differ only in the
            ' last segment.
            Return "excel.xlcredentialsmethod.xlcredentialsmethodnone"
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
            MyBase.New("noparam", attributes, ExcelXlCredentialsMethodType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' An argument-free use returns an IntegerType result holding 1 and leaves the accessor
        ''' resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            Dim Value As Integer = 1

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
#End Region

#Region "xlCredentialsMethodStored"

''' <summary>
''' Third constant of the group, with the same shape as the two above.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCredentialsMethodStoredResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCredentialsMethodStored"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCredentialsMethodType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcredentialsmethod.xlcredentialsmethodstored"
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
            MyBase.New("noparam", attributes, ExcelXlCredentialsMethodType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Yields 2, so the three constants here map to the distinct numbers 0, 1 and 2.
            Dim Value As Integer = 2
            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            accessor.resolved = True
            ' Returns the same object just placed in accessor.result.
            Return accessor.result
        End Function
    End Class
End Class
#End Region
