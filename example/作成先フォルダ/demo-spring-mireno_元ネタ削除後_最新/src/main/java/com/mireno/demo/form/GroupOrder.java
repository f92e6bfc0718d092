package com.mireno.demo.form;

import jakarta.validation.GroupSequence;

@GroupSequence({GroupOrder1.class, GroupOrder2.class})
public interface GroupOrder {
}
