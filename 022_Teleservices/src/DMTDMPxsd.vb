Option Strict Off
Option Explicit On
