Option Strict On
Option Explicit On

Imports System.Xml.Serialization
