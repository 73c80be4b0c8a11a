<%@ Page Language="VB" AutoEventWireup="false" Inherits="IP_DiscountVoucherSearch" %>
