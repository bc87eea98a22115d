' Exposes the Imaginary worksheet function to scripts when the previous step yields a
' worksheet-function object. The exported resolver declares a double result and registers one
' action with a single Arg1 parameter. When the action runs, it parses the accessor's first
' parameter and calls Imaginary with it on the worksheet-function object. The return value is
' wrapped as a double result. Unlike the string-returning neighbours, it is not passed through
' CStr first.
Option Explicit On

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Represents the IMAGINARY member of the Excel.WorksheetFunction object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ImaginaryResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same text as the method that Execute calls on the subject object.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Imaginary"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' The declared result is a double, matching the DoubleType.Result wrapping in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared id string; the instance TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.imaginary"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ImaginaryResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "imaginary"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        '' //////////////////////////////////////////////////////////////////
        ''
        '' Initialize common Actions
        ''
        '' //////////////////////////////////////////////////////////////////
        Dim a1 As New action_worksheetfunction_imaginary(0)
        ' Arg1 is the only declared parameter, with ObjectType.Id and False as its third argument.
        ' Execute reads only param1.
        Dim a1p1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a1.Add(a1p1)
        _actions.Add(a1)
    End Sub

    Public Class action_worksheetfunction_imaginary
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' DoubleType.Id is passed as the result id here, consistent with the outer class's
            ' ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous step's result type id is compared.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no branch for assigning a value, so the function is called on every
            ' Execute.
            With accessor.prev.result.Obj
                ' The raw first parameter is converted by ParseAccessorParam before the call.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim retVal = .Imaginary(param1)
                ' The return value goes to DoubleType.Result without any CStr conversion, and it
                ' replaces the worksheet-function object as the chain's result.
                accessor.result = DoubleType.Result(retVal)
                accessor.resolved = True
            End With
            ' Returns the double result just stored on the accessor.
            Return accessor.result
        End Function

    End Class

End Class
