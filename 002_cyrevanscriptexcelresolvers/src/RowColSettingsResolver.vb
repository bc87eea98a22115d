' Reads the RowColSettings flag of an Excel custom view and returns it as a boolean script value.
' InitializeMetadata registers one action and adds no parameters to it. Execute has no branch for
' assignment, so every call reads the property and wraps it with BooleanType.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RowColSettingsResolver
    Inherits AbstractExcelResolver
#Region " metadata "

    Public Class action_customview_rowcolsettings
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customview", attributes, ExcelCustomViewType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the custom-view type id of the previous result is matched.
            If accessor.prev.result.TypeId = ExcelCustomViewType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim env = accessor.prev.result.Obj
            Dim result = env.RowColSettings

            ' The value read is wrapped as a boolean, which matches ResultTypeIds.
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_customview_rowcolsettings = Nothing

        x = New action_customview_rowcolsettings(Nothing)
        ' No parameters are added, so the action is declared to take none.
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowColSettings"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelCustomViewType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rowcolsettings"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowcolsettings"
        End Get
    End Property
#End Region

End Class
