' Implements the DefaultSpacing element for tab stop collections, reading or assigning the
' underlying DefaultSpacing property as a double. MEF exports the class as an IElementResolver.
' InitializeMetadata registers one action with no parameters, and the properties advertise the tab
' stops subject and the double result. Execute picks its branch from accessor.isSettingValue. A
' set takes DoubleVal from the script value and returns the subject unchanged, while a get wraps
' the late-bound property in a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "TabStops2 interface"
#Region "resolver declaration"
<Export(GetType(IElementResolver))>
Public Class DefaultSpacingResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Add available actions
        _actions.Add(New action_tabstops2_defaultspacing(0))
    End Sub

#Region "type attributes"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DefaultSpacing"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeTabStops2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.defaultspacing"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "defaultspacing"
        End Get
    End Property
#End Region

#Region "resolver actions"
    Public Class action_tabstops2_defaultspacing
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tabstops2", attributes, OfficeTabStops2Type.Id, DoubleType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Whether this action applies is decided solely by the type id on the previous result,
            ' not by inspecting the object itself.
            Return accessor.prev.result.TypeId = OfficeTabStops2Type.Id
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The double is assigned as a number, so the current culture plays no part.
                Dim _value As Double = accessor.value.DoubleVal
                Dim _office As Object = accessor.prev.result.Obj
                _office.DefaultSpacing = _value
                ' Returning the previous result instead of the assigned number keeps the tab stops
                ' object as the accessor's value after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _office As Object = accessor.prev.result.Obj
                Dim result As Object = _office.DefaultSpacing
                ' The property value reaches DoubleType.Result still typed as Object, so any
                ' conversion to a double is left to that method.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
#End Region
