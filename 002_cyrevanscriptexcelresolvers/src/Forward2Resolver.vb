' Lets a script read or assign Forward2 on a trendline object. One action is registered, and it is
' chosen when the previous chain result carries the trendline type id. Execute then branches on
' whether the accessor is an assignment or a read. A read returns the value as a Double result; an
' assignment writes the property and hands back the trendline itself.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class Forward2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New Forward2Resolver.action_trendline_forward2(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Forward2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTrendlineType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.forward2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "forward2"
        End Get
    End Property

    Public Class action_trendline_forward2
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Any other subject type returns False, so this action is not used for it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' In the assignment branch the result is the previous result, not the new value, so a
            ' following member in the chain still operates on the same trendline.
            If accessor.isSettingValue Then
                ' The Double is passed as a number, so the current culture plays no part.
                Dim val = accessor.value.DoubleVal
                accessor.prev.result.Obj.Forward2 = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Reading goes straight to the property on each call; nothing is cached between
                ' calls.
                Dim v = accessor.prev.result.Obj.Forward2
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
