' Adds a parameterless XlSmartTagControlType member to Excel-typed subjects; it resolves to a
' typed marker of ExcelXlSmartTagControlTypeType with no value. The xlSmartTagControl constant
' resolvers in this library take that marker type as their subject. A script therefore reaches one
' of those constants in two steps: first this member, then the constant's member. The class is
' exported to MEF as an IElementResolver and registers a single action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlSmartTagControlTypeResolver
    Inherits AbstractExcelResolver
    
    ''' <summary>
    ''' The one action gets ResolverActionAttributes.None, as in XlSizeRepresentsResolver, while the
    ''' constant resolvers that hang off this type pass Top.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' actions
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlSmartTagControlType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlSmartTagControlTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Only subjects of ExcelType are matched; the result type is what the constant resolvers
    ''' declare as their subject.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlsmarttagcontroltype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlsmarttagcontroltype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        ' .XlSmartTagControlType
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSmartTagControlTypeType.Id)
        End Sub
        ''' <summary>
        ''' Only the parameter count is checked: zero parameters returns True, and anything else
        ''' returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
        ''' <summary>
        ''' Sets TypeId so downstream resolvers can match on ExcelXlSmartTagControlTypeType, and
        ''' marks the accessor resolved before returning its result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result = New Result
            result.TypeId = ExcelXlSmartTagControlTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
