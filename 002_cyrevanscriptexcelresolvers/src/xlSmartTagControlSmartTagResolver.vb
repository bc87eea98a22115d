' Adds the constant xlSmartTagControlSmartTag, available on ExcelXlSmartTagControlTypeType
' subjects, which evaluates to the integer 1. The class is exported via MEF under IElementResolver
' and registers a single action. As with the other constants, CanHandle lets through only a
' parameterless access, and Execute places the integer result on the accessor and marks the access
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlSmartTagControlSmartTagResolver
    Inherits AbstractExcelResolver
    
    ''' <summary>
    ''' Registers exactly one action, flagged Top.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' actions
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Top)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSmartTagControlSmartTag"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlSmartTagControlTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Nested under excel.xlsmarttagcontroltype, the Id of the parent type resolver; TypeId returns
    ''' this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlsmarttagcontroltype.xlsmarttagcontrolsmarttag"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        ' .xlSmartTagControlSmartTag
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSmartTagControlTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Zero parameters returns True; any parameters return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
        ''' <summary>
        ''' Wraps the fixed value 1 via IntegerType.Result, records it on the accessor, sets
        ''' resolved, and returns the stored result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
