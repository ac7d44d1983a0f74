Option Strict On
Option Explicit On

Imports System.ComponentModel

Friend Enum MyResourcesIcons
    <Description("Table.png")>
    table = 0
    <Description("greenToggle.png")>
    greenToggle = 1
    <Description("redToggle.png")>
    redToggle = 2
    <Description("Menu.png")>
    Menu = 3
    <Description("female.png")>
    female = 4
    <Description("male.png")>
    male = 5
    <Description("refresh.png")>
    refresh = 6
    <Description("loading.gif")>
    loading = 7
    <Description("Check.png")>
    check = 8
    <Description("config.png")>
    config = 9
    <Description("downgreen.png")>
    downgreen = 10
    <Description("downred.png")>
    downred = 11
    <Description("upgreen.png")>
    upgreen = 12
    <Description("upred.png")>
    upred = 13
End Enum
