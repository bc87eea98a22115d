' Reads the Users collection of an allow-edit-range object and returns it as a user access list
' script element. The class inherits AbstractExcelCollectionResolver rather than
' AbstractExcelResolver, which sets it apart from the property resolvers above. InitializeMetadata
' registers one nested action. Its CanHandle accepts only an allow-edit-range result from the
' previous step. Execute reads the collection through late binding and wraps it with the user
' access list type id. Later steps can then match that type id in their own CanHandle checks.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UsersResolver
    Inherits AbstractExcelCollectionResolver


    Protected Overrides Sub InitializeMetadata()
        ' The action is registered without parameters, so Execute takes nothing from
        ' accessor.value or from the parameter slots.
        _actions.Add(New action_alloweditrange_users(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Users"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAllowEditRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelUserAccessListType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared type id string that TypeId also returns.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.users"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UsersResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "users"
        End Get
    End Property

    Public Class action_alloweditrange_users
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("alloweditrange", attributes, ExcelAllowEditRangeType.Id, ExcelUserAccessListType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test compares type id strings; any previous result other than an allow-edit
            ' range gives False.
            If accessor.prev.result.TypeId = ExcelAllowEditRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sj As Object = accessor.prev.result.Obj
            ' Late-bound read on an Object variable, resolved against the runtime allow-edit-range
            ' object.
            Dim returnVal As Object = sj.Users

            ' The collection is wrapped with ExcelUserAccessListType, not ObjectType, so the type
            ' id of the next step's input is the user access list id.
            accessor.result = ExcelUserAccessListType.Result(returnVal)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
