' Resolves DefaultWebOptions on an Excel application value into a typed web options result for
' scripts, exported via MEF as an IElementResolver. InitializeMetadata registers one read-only
' nested action. That action accepts application subjects, reads the property by late binding and
' wraps the returned object with ExcelDefaultWebOptionsType. Later elements in the chain then see
' that type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DefaultWebOptionsResolver
    Inherits AbstractExcelResolver

    Public Class action_application_defaultweboptions
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id _
                           , ExcelDefaultWebOptionsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Match depends only on the previous result being an application.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The late-bound read returns the web options object itself, not a copy of a scalar
            ' value.
            Dim x As Object = o.DefaultWebOptions
            ' The wrapper's type id is what a following element's CanHandle would test against.
            accessor.result = ExcelDefaultWebOptionsType.Result(x)
            ' There is no setting branch, so an assignment request is handled as a read here.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_application_defaultweboptions As New action_application_defaultweboptions(Nothing)
        _actions.Add(action_application_defaultweboptions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DefaultWebOptions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelDefaultWebOptionsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.defaultweboptions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "defaultweboptions"
        End Get
    End Property
End Class
