' Lets a script clear the notes on an Excel range through one action, exported via MEF as an
' IElementResolver. The action runs only when the previous element's result has exactly
' ExcelRangeType.Id. It calls ClearNotes late-bound on the wrapped COM object, wraps the return
' value with ObjectType.Result, stores it and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ClearNotesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_range_clearnotes = New action_range_clearnotes(0)
        _actions.Add(action_range_clearnotes)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ClearNotes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' ObjectType because, unlike the filter resolvers, this action keeps the COM call's return
    ''' value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clearnotes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clearnotes"
        End Get
    End Property

    ''' <summary>
    ''' Uses the same "range" key and ExcelRangeType.Id subject as the range actions of the
    ''' ClearFormats and ClearOutline resolvers.
    ''' </summary>
    Public Class action_range_clearnotes
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The previous result must exist and hold a range object; ClearNotes is looked up at run
        ''' time, so a missing member fails only when the script runs.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearNotes()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
