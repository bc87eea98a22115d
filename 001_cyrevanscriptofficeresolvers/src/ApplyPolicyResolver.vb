' Exposes ApplyPolicy as a script element on Office permission objects, exported through MEF as an
' IElementResolver. InitializeMetadata registers one action that declares a single string
' parameter named FileName. CanHandle accepts a step only when the previous result's type id is
' the permission type. Execute parses the first accessor argument, passes it to ApplyPolicy on the
' wrapped permission object, and returns an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' ApplyPolicy-method Element resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ApplyPolicyResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize meta-data
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_permission_applypolicy As New action_permission_applypolicy((0))
        ' FileName is declared with StringType.Id. Execute reads it by position from
        ' accessor.param1, so it must stay the first parameter added.
        action_permission_applypolicy.Add(New ElementResolverParameter("FileName", StringType.Id, False))
        _actions.Add(action_permission_applypolicy)

    End Sub

    ''' <summary>
    ''' Gets Element name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ApplyPolicy"
        End Get
    End Property

    ''' <summary>
    ''' Gets Type Ids of the Subject accepted by this Resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficePermissionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets Result TypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets type ID.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.applypolicy"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Get Image keys.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "applypolicy"
        End Get
    End Property

    ''' <summary>
    ''' Define action(s) for permission
    ''' </summary>
    Public Class action_permission_applypolicy
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Reads prev.result without a Nothing check, so the element is only usable after a
            ' preceding step that produced a result.
            Dim prevType = accessor.prev.result.TypeId
            If prevType = OfficePermissionType.Id Then Return True

            'This accessor ApplyPolicy cannot handle it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' ScriptUtils.ParseAccessorParam turns the raw first argument into the value handed to
            ' ApplyPolicy; the '@0 marks its index in the parameter list.
            Dim FileName = ScriptUtils.ParseAccessorParam(accessor.param1) '@0
            obj.ApplyPolicy(FileName)
            ' Whatever ApplyPolicy does, the step's value is EmptyType.Result(), matching
            ' ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
