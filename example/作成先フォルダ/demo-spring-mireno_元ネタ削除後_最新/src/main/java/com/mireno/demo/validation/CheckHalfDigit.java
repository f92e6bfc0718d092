package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "[0-9]*")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckHalfDigit {
	String message() default "半角数字で入力してください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
