Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.uia.office


'Accrint Function

'Returns the accrued interest for a security that pays periodic interest.



'Syntax

'AccrInt(Issue, FirstInterest, Settlement, Rate, Par, Frequency[, Basis])
'The AccrInt function syntax has the following arguments:

'Issue

'Required. Variant (Date). The security's issue date.

'FirstInterest

'Required. Variant (Date). The security's first interest date.

'Settlement

'Required. Variant (Date). The security's settlement date. The security settlement date is the date after the issue date when the security is traded to the buyer.

'Rate

'Required. Double. The security's annual coupon rate.

'Par

'Required. Double. The security's par value. If you omit par, AccrInt uses $1,000.

'Frequency

'Required. Integer. The number of coupon payments per year. For annual payments, frequency = 1; for semiannual, frequency = 2; for quarterly, frequency = 4.

'Basis

'Optional. Integer. The type of day count basis to use.



'The issue, first_interest, and settlement arguments are truncated to integers.

'If issue, first_interest, settlement, frequency, or basis is nonnumeric, AccrInt returns the #VALUE! error value.

'If rate or par is less than 0, AccrInt returns the #NUM! error value.

'If basis < 0 or if basis > 4, AccrInt returns the #NUM! error value.

'If issue >= settlement, AccrInt returns the #NUM! error value.

'AccrInt is calculated as follows:
'AccrInt = Par [rate times (A/Tc)] where:

'A = number of days from the beginning of the 
'    coupon period to the settlement date; this quantity 
'    is also known as accrued days.

'Tc = number of days in the coupon period 
'that contains the settlement date.


<Export(GetType(IElementResolver))>
Public Class AccrIntResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF creates the exported resolver through this parameterless constructor, so it has to
    ''' stay public and take no arguments.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction
        Dim p As ElementResolverParameter

        ' Seven arguments are declared, all as ObjectType, matching Issue, FirstInterest,
        ' Settlement, Rate, Par, Frequency and the optional Basis in that order.
        action = New action_worksheetfunction_accrint(0)
        p = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action.Add(p)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AccrInt"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the key can be read without an instance; TypeId returns this same value, so
    ''' the two always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.accrint"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "accrint"
        End Get
    End Property

    Public Class action_worksheetfunction_accrint
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result types here repeat SubjectTypeIds and ResultTypeIds of the
            ' resolver and should be changed together with them.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' The action applies only when the previous step produced a worksheet-function
            ' object; any other subject type gives False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim o As Object

            ' Six arguments call AccrInt without the optional Basis, and seven include it.
            ' With fewer or more arguments no call is made, and accessor.result and resolved
            ' keep the values they had.
            If accessor.Has6Params Then

                Dim xo As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ParseAccessorParam(accessor.param5)
                Dim p6 As Object = ParseAccessorParam(accessor.param6)

                ' The call is late bound on Object and resolved at run time. p6 is Frequency,
                ' so swapping positions would silently pass a date or rate in its place.
                o = xo.AccrInt(p1, p2, p3, p4, p5, p6)
                accessor.result = DoubleType.Result(o)

                accessor.resolved = True

            ElseIf accessor.Has7Params Then

                Dim xo As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ParseAccessorParam(accessor.param5)
                Dim p6 As Object = ParseAccessorParam(accessor.param6)
                Dim p7 As Object = ParseAccessorParam(accessor.param7)

                ' p7 is Basis; the notes above say values outside 0 to 4 make the worksheet
                ' function return #NUM!, and no range check is made here.
                o = xo.AccrInt(p1, p2, p3, p4, p5, p6, p7)
                accessor.result = DoubleType.Result(o)

                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

End Class
