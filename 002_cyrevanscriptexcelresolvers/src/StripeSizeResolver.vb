' Gives scripts read and write access to the StripeSize property of a table-style element. One
' action is registered, and it accepts a chain step only when the previous result has the
' table-style-element type id. It then either assigns an integer from the accessor and passes the
' element result on, or reads StripeSize and wraps it as an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class StripeSizeResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

#Region "initialize actions"
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_tablestyleelement_stripesize(Nothing)
        _actions.Add(action)
    End Sub
#End Region

#Region "actions"
    Public Class action_tablestyleelement_stripesize
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids given here must agree with SubjectTypeIds and
            ' ResultTypeIds below, since CanHandle and the getter use the same ids.
            MyBase.New("tablestyleelement", attributes, ExcelTableStyleElementType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTableStyleElementType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' IntegerVal supplies the value, which goes through ScriptUtils.UndoubleQuotes
                ' like the other setters before being assigned.
                Dim val1 = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim prevResult = accessor.prev.result.Obj
                prevResult.StripeSize = val1
                ' After a set, the result is the element itself rather than the number, so a
                ' following step still operates on the table-style element.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResult = accessor.prev.result.Obj
                Dim val = prevResult.StripeSize
                ' The getter's result carries IntegerType.Id, matching the declared ResultTypeIds.
                accessor.result = IntegerType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

#End Region

#Region "Metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "StripeSize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTableStyleElementType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the identifier is available without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.stripesize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "stripesize"
        End Get
    End Property
#End Region

End Class
