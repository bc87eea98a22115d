' Applies IncrementOffsetX to a shadow format object reached by a script step. The class is
' exported through MEF as an IElementResolver and registers one action that takes one double
' parameter named Increment. CanHandle accepts the step only when the previous result is a shadow
' format, and Execute then calls the method late-bound and leaves an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IncrementOffsetXResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim _am As New action_shadowformat_incrementoffsetx(Nothing)
        Dim pm As New ElementResolverParameter("Increment", DoubleType.Id, False)
        _am.Add(pm)
        _actions.Add(_am)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IncrementOffsetX"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Names a single subject type, matching the only action registered in
            ' InitializeMetadata.
            Return ExcelShadowFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns it unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.incrementoffsetx"
        End Get

    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "incrementoffsetx"
        End Get
    End Property

    Public Class action_shadowformat_incrementoffsetx
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            ' A previous result of any other type id, such as a shape, makes this return False.
            If accessor.prev.result.TypeId = ExcelShadowFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            Dim parent As Object, increment As Object
            ' The target's type is not checked again here; Execute relies on CanHandle's match.
            parent = accessor.prev.result.Obj

            increment = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' IncrementOffsetX is resolved by name at run time, so an object without it throws
            ' here. The parsed increment is passed on with no range check.
            parent.IncrementOffsetX(increment)
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
