' Lets scripts read or assign DefaultSaveFormat on an Excel application value, exported via MEF as
' an IElementResolver. InitializeMetadata registers one nested action that accepts application
' subjects only. In Execute, a set passes the script value through UndoubleQuotes as a string and
' assigns it by late binding. A get wraps the property in the file format type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DefaultSaveFormatResolver
    Inherits AbstractExcelResolver

    Public Class action_application_defaultsaveformat
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id _
                           , ExcelXlFileFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared; everything else about the accessor
            ' is ignored.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Input is read through AnyVal and narrowed to a String, while the read path below
                ' reports the file format type, so the two directions carry different types.
                Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.DefaultSaveFormat = s
                ' After a set the application stays the result, not the assigned format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim x As Object = o.DefaultSaveFormat
                ' Wrapping with ExcelXlFileFormatType gives later elements that type id rather
                ' than a plain integer or string.
                accessor.result = ExcelXlFileFormatType.Result(x)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_application_defaultsaveformat As New action_application_defaultsaveformat(Nothing)
        _actions.Add(action_application_defaultsaveformat)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DefaultSaveFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.defaultsaveformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "defaultsaveformat"
        End Get
    End Property
End Class
