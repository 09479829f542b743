Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win

Imports System.Drawing.Design

Imports rcw
Imports rcw.rcwDBT
Imports rcw.rcwRuntime
Imports rcw.rcwZip

Imports rcIWPackAndGo

Imports System.Threading

Imports System.Xml.XPath


Imports rcAcad2008.modMain
Imports rcAcad2009.modMain
Imports rcAcad2010.modMain
Imports rcAcad2011.modMain
Imports rcAcad2012.modMain

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports System.Windows.Forms

Imports alraLio

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

End Class
