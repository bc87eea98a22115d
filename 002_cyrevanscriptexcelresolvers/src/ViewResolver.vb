' Maps the View property of an Excel window to a script element that can be both read and
' assigned. The one action accepts only window subjects, and Execute branches on
' accessor.isSettingValue. On a write it assigns the converted script value to the window. On a
' read it wraps the current value as an ExcelXlWindowViewType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for Excel View element
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ViewResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim acc = New action_window_view(ResolverActionAttributes.getter Or ResolverActionAttributes.setter)
        _actions.Add(acc)
    End Sub

    Public Class action_window_view
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelXlWindowViewType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any preceding result whose type id is not the window type is rejected.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then


                ' The assigned value comes from AnyVal rather than a typed accessor such as
                ' BooleanVal, so whatever the script supplied is handed on to the window's View
                ' after UndoubleQuotes.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                'setting value

                Dim obj = accessor.prev.result.Obj
                obj.View = v

                ' Keeping the window as the result after a write lets later elements in the same
                ' expression continue on the window.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'getting value
                Dim obj = accessor.prev.result.Obj
                Dim r = obj.View

                ' Reads produce the specific result type declared in ResultTypeIds rather than a
                ' generic object result.
                accessor.result = ExcelXlWindowViewType.Result(r)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "View"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlWindowViewType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Evaluates to "excel.view".
            Return "excel." & "view"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "view"
        End Get
    End Property
End Class
