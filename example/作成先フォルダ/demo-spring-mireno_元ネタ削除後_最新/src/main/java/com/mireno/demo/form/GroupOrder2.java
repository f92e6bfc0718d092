package com.mireno.demo.form;

public interface GroupOrder2 {
}
