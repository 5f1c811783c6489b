Option Strict Off
Option Explicit On

''' <summary>
''' Every field is Public in a Module, so there is one copy shared by the whole program, and any
''' reader sees the last value written by any other code.
''' </summary>
Module modVariables
	'********************************************************************
	'   PROGRAM NAME:   modVariables
	'--------------------------------------------------------------------
	'   DESCRIPTION:    Declare variables declare different filters
	'
	'********************************************************************

	Public sisDataSource As String
	Public sisDatabase As String
	Public sisUserID As String
	Public sisPassword As String
    Public sisName As String = "EazySQL"
	''' <summary>
	''' VB upper bounds are inclusive, so this is 16 by 501 elements, indexed 0 to 15 and 0 to 500.
	''' </summary>
	Public arrTable(15, 500) As Object
	''' <summary>
	''' Holds 6 by 101 elements, indexed 0 to 5 and 0 to 100.
	''' </summary>
	Public arrTablePKey(5, 100) As Object
	Public strRowVersion As String
    ''' <summary>
    ''' Option Strict Off converts the integer 1 implicitly, so this holds the text "1".
    ''' </summary>
    Public swCopy As String = 1

	Public FKCount As Integer
	Public strTemp As String
	Public strTemp1 As String
	Public strFields As String
	Public strFieldsX As String
	Public strFieldsX1 As String
	Public strFields1 As String
	Public strFields2 As String
	Public strChkFields As String
	Public strChkFields1 As String
    ''' <summary>
    ''' Nothing until ReDim sizes it.
    ''' </summary>
    Public seekField() As String
	Public strTable As String
	Public strTableB As String
	Public strTableU As String
    Public strSearch As String
    Public strSearch1 As String
	Public fldCount As Integer
	Public limit As Integer
	Public limitPKey As Integer
	Public AutoKey As Integer

   
    ''' <summary>
    ''' A Char holds a single character; with Option Strict Off, assigning a longer String keeps
    ''' only its first character.
    ''' </summary>
    Public FKTable As Char
    Public FKTableName As String
	Public FKColumnName As String
	Public FKColumnNumber As Integer
	Public FKDisplayColumn As String
	Public FKAdditionalDisplayColumn As String

    ''' <summary>
    ''' Both Booleans start as False.
    ''' </summary>
    Public StoredProc As Boolean
    Public Remote As Boolean

End Module
