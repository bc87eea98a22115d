' Exposes a pivot field's SourceCaption as a string element for scripts. MEF finds the resolver
' through its IElementResolver export, and InitializeMetadata adds one action. That action accepts
' a previous result typed ExcelPivotFieldType.Id, reads SourceCaption from the wrapped object by
' late binding and returns it as a StringType result.
Imports System
Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SourceCaptionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_pivotfield_sourcecaption As New action_pivotfield_sourcecaption(ResolverActionAttributes.None)
        Me._actions.Add(a_pivotfield_sourcecaption)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceCaption"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sourcecaption"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sourcecaption"
        End Get
    End Property

    Public Class action_pivotfield_sourcecaption
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result Ids given to the base constructor match the outer resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's TypeId decides whether this action applies.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute never checks isSettingValue, so an assignment attempt also reaches the read path
        ''' below.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.SourceCaption
            ' CStr turns whatever the late-bound call returned into a String before it is wrapped;
            ' a value with no string conversion raises InvalidCastException here.
            accessor.result = StringType.Result(CStr(value))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
