' Lets a script read or set RotateWithShape on an Excel shadow-format object. MEF discovers the
' resolver, and its InitializeMetadata registers one action. That action's CanHandle accepts a
' step only when the previous result is a shadow format. Execute then either assigns the property
' through late binding or reads it and wraps the value as a tri-state result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.ui.components
Imports cyrevan.ui.utils

''' <summary>
''' The MEF export under the IElementResolver contract is what makes the resolver discoverable, and
''' the empty parameterless constructor lets the container create it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RotateWithShapeResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing attributes and kept in the inherited _actions list.
        Dim action1 As action_shadowformat_rotatewithshape = New action_shadowformat_rotatewithshape(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RotateWithShape"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelShadowFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' This is the same tri-state id the action passes to its base constructor, so resolver
            ' and action advertise one result type.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

#Region "IElementResolver Interface"
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rotatewithshape"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rotatewithshape"
        End Get
    End Property
#End Region

#Region "Actions"
    Class action_shadowformat_rotatewithshape
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as a shadow format is accepted; any other type makes
            ' this action decline.
            If accessor.prev.result.TypeId = ExcelShadowFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The set value is taken as AnyVal, passed through ScriptUtils.UndoubleQuotes and
                ' assigned to the property as a String.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj As Object = accessor.prev.result.Obj
                obj.RotateWithShape = value

                ' A set yields the subject's previous result, not the value just assigned.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim result As Object = obj.RotateWithShape

                accessor.result = OfficeMsoTriStateType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

#End Region
End Class
