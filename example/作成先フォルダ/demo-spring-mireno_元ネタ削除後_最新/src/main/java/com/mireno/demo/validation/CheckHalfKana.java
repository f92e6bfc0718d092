package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "[\\uFF61-\\uFF9F ]*")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckHalfKana {
	String message() default "半角カタカナで入力してください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
