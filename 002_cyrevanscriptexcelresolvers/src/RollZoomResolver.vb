' Maps the RollZoom property of the application object to a script element that can be read as a
' Boolean or assigned. One action is registered, and it accepts only a previous result whose type
' ID is ExcelApplicationType.ID. Reads wrap the property in a BooleanType result. Writes store the
' converted value and keep the application object as the chain's result.
Imports System
Imports System.ComponentModel.Composition
Imports Microsoft.VisualBasic
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class RollZoomResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Application.RollZoom (Type: Boolean)
        Dim action_application_rollzoom As New action_application_rollzoom(Nothing)
        _actions.Add(action_application_rollzoom)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RollZoom"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return _
                ExcelApplicationType.ID
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return _
                BooleanType.ID
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rollzoom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rollzoom"
        End Get
    End Property

    Public Class action_application_rollzoom
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Registers the "application" key with ExcelApplicationType.ID as the subject type and
            ' BooleanType.ID as the result type.
            MyBase.New("application", attributes, ExcelApplicationType.ID, BooleanType.ID)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope, context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.ID Then
                Return True
            Else
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope, context As ElementContext,
                                          accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value comes from booleanVal rather than anyVal and is turned into
                ' text by CStr, so True becomes "True" and False becomes "False". That text then
                ' goes through UndoubleQuotes and is assigned to the property.
                Dim value As String = CStr(accessor.value.booleanVal)
                value = ScriptUtils.UndoubleQuotes(value)
                Dim subject = accessor.prev.result.Obj
                subject.RollZoom = value
                ' Returns the application object rather than the new setting, so the chain
                ' continues from the subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim [property] = subject.RollZoom
                ' Wraps the read value as a BooleanType result so later steps see it under
                ' BooleanType.ID.
                accessor.result = BooleanType.Result([property])
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
