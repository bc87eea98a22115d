' Exposes the PathFormat property of an Excel TextFrame2 result to scripts, for both reading and
' writing. The resolver is exported through MEF as an IElementResolver. Its overridden properties
' describe the subject and result types, and InitializeMetadata registers one action. At run time
' that action's CanHandle checks that the previous step in the accessor chain produced a
' TextFrame2 result. Execute then either assigns the incoming value or reads the current one and
' wraps it as an MsoPathFormat result.
Imports System.Runtime.CompilerServices
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PathFormatResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PathFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTextFrame2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPathFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be used without an instance; TypeId returns this same value, so both
    ''' routes give the same id.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.pathformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pathformat"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_textframe2_pathformat(ResolverActionAttributes.None)

        _actions.Add(action)
    End Sub

    Public Class action_textframe2_pathformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeMsoPathFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only the type id of the preceding result is checked here; Execute then uses its Obj
            ' without any further test.
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim setting = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj = accessor.prev.result.Obj
                obj.PathFormat = setting

                ' On assignment the result stays the TextFrame2 subject rather than the assigned
                ' value, so the chain keeps pointing at the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.PathFormat
                accessor.result = OfficeMsoPathFormatType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
