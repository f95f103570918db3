' Holds three public Double fields as a plain data holder with no logic.
Option Explicit On
Option Strict On

Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient

Friend Class cVentilationCatLine
    Public qte As Double
    Public pVendu As Double
    Public remises As Double

End Class
