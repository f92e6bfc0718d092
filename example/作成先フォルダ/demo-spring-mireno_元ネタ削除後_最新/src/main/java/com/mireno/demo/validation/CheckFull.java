package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "[^\\x00-\\x7F\\uFF61-\\uFF9F]*")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckFull {
	String message() default "全角で入力してください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
