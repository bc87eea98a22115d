' Resolves the name xlAboveStdDev to the integer 4 on a value typed ExcelXlAboveBelowType, the
' type XlAboveBelowResolver's result carries. MEF finds the class through its IElementResolver
' export. InitializeMetadata adds a single Constant action. That action's CanHandle admits only
' zero-argument access, and its Execute builds the integer with IntegerType.Result, puts it on the
' accessor and flags the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

' ***********************************************************************************************************
' xlAboveStdDev Enumeration
' ***********************************************************************************************************

' xlAboveStdDev Specifies that the values in the condition should be above the standard deviation. 
'      Only numbers are evaluated.
<Export(GetType(IElementResolver))> _
Public Class xlAboveStdDevResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF creates the part through this parameterless constructor, which holds no setup of its
    ''' own.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAboveStdDev"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAboveBelowType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This Id shares the "excel.xlabovebelow." prefix with xlAboveAverageResolver and ends
            ' in the lowercased Name. TypeId returns it unchanged.
            Return "excel.xlabovebelow.xlabovestddev"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids here repeat SubjectTypeIds and ResultTypeIds and must
            ' change with them.
            MyBase.New("noparam", attributes, ExcelXlAboveBelowType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Calls with arguments are refused.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The fixed value is 4, which differs from the 0 that xlAboveAverage gives under the
            ' same subject type, so scripts can tell the two apart by value.
            Dim result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
