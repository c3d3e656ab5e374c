Imports System.Runtime.Serialization

''' <summary>
''' A company theme: the palette id (ThemeColour.id) chosen for each of the 14 colour slots.
''' GetTheme returns it as JSON and CreateTheme takes it as JSON, both through
''' DataContractJsonSerializer, so the member names are the JSON keys.
''' </summary>
<DataContract>
Public Class ThemeObject
    <DataMember> Public Property mainColour As Integer
    <DataMember> Public Property subColour As Integer
    <DataMember> Public Property defaultViewBackgroundColour As Integer
    <DataMember> Public Property surveyTableSelectionTextColour As Integer
    <DataMember> Public Property loginTextColour As Integer
    <DataMember> Public Property dashboardBackgroundColour As Integer
    <DataMember> Public Property tooltipBackgroundColour As Integer
    <DataMember> Public Property tooltipTextColour As Integer
    <DataMember> Public Property mainButtonTextColour As Integer
    <DataMember> Public Property subButtonTextColour As Integer
    <DataMember> Public Property surveyTableTextColour As Integer
    <DataMember> Public Property tableTextColour As Integer
    <DataMember> Public Property tableBackgroundColour As Integer
    <DataMember> Public Property tableSelectionColour As Integer
End Class
