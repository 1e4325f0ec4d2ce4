Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math
Imports MySql.Data.MySqlClient

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

End Class
