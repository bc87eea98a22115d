' Lets a script clear the outline of an Excel range through one MEF-exported action. The action
' claims an element only when the previous result's type id is ExcelRangeType.Id. It then invokes
' ClearOutline late-bound on the wrapped object and wraps whatever comes back with
' ObjectType.Result. It stores that value on the accessor, sets resolved to True and returns the
' same value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ClearOutlineResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_range_clearoutline = New action_range_clearoutline(0)
        _actions.Add(action_range_clearoutline)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ClearOutline"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared id "excel.clearoutline", returned unchanged by the instance TypeId property.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clearoutline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clearoutline"
        End Get
    End Property

    Public Class action_range_clearoutline
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' String equality on the type id only; resolver, scope and context play no part in the
        ''' decision.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' With no exception handling, an error from the COM call escapes Execute and leaves the
        ''' accessor's result and resolved flag untouched.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearOutline()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
