' Exposes the HasFormat property of an Excel table style element to scripts as a Boolean value
' that can only be read. The exported resolver registers one action in InitializeMetadata.
' CanHandle accepts a previous result only when it carries the table-style-element type id.
' Execute reads the property from the wrapped object and stores it as a Boolean result on the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasFormatResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTableStyleElementType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasformat"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Registers a single action, because SubjectTypeIds lists only the table-style-element
        ' type.
        Dim action_tablestyleelement_hasformat As New action_tablestyleelement_hasformat(0)
        _actions.Add(action_tablestyleelement_hasformat)
    End Sub

    Public Class action_tablestyleelement_hasformat
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyleelement", attributes, ExcelTableStyleElementType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Accepts only an exact match on the table-style-element type id; every other subject
            ' returns False.
            If accessor.prev.result.TypeId = ExcelTableStyleElementType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' Execute does not branch on isSettingValue. It only reads HasFormat, wraps the value
            ' with BooleanType.Result and marks the accessor resolved.
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.HasFormat
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
